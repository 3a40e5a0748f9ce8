' Supports a chart user control in several ways: it hides a floating form when another application
' takes the foreground, and it turns a highlighted series point into a movable annotation. It also
' gathers the graph controls stacked together and passes formatting and zoom to a tiler, switches
' axis autoscale and log mode, shows a guide form, flags range changes, and manages a draggable
' time label. The focus timer runs only while the panel form is visible, and its visibility
' handler stops the timer when that form hides. The time label's position, units and font size are
' saved through TimeSettingsSave after each user change.
Imports DevExpress.XtraCharts
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl

#Region " Variables "

#End Region

#Region " Functions "

    ''' <summary>
    ''' Polls the foreground window every tick and hides ControlForm once a window whose title
    ''' differs from FORMMDI.Text is in front. Any exception is swallowed, so a failed lookup leaves
    ''' the form as it was.
    ''' </summary>
    Private Sub TIM_Focus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TIM_Focus.Tick
        Try

            Dim foregroundWindow As IntPtr = GetForegroundWindow
            If foregroundWindow.Equals(IntPtr.Zero) Then Exit Sub

            Dim textLength As Integer = GetWindowTextLength(foregroundWindow)
            Dim classText As New System.Text.StringBuilder("", textLength + 1)
            ' note the +1; GetWindowTextLength returns a character count, 
            ' but GetWindowText copies a terminator char that
            ' is not accounted for in the StringBuilder's capacity.

            If textLength > 0 Then
                ' Only called for a non-empty title, so a window with no title leaves the builder
                ' empty and the check below treats it like the main window, keeping the form
                ' visible.
                GetWindowTextW(foregroundWindow, classText, classText.Capacity)
            End If
            ' get the window's classText (title)

            If FORMMDI.Text = classText.ToString Or classText.ToString = "" Then
            Else
                ' Reached only for a non-empty title that differs from the main window's, for
                ' example when the user switches to another program.
                ControlForm.Visible = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' When the form shows, the focus timer starts polling at 300 ms. When it hides, its first
    ''' child control is returned to this user control, hidden, and the timer stops so the tick
    ''' cannot hide an already hidden form.
    ''' </summary>
    Public Sub PanelFormVisibleChanged(ByVal o As Object, ByVal e As EventArgs)
        Dim frm As Form = CType(o, Form)

        If frm.Visible Then
            ' Restart the timer
            TIM_Focus.Interval = 300
            TIM_Focus.Start()
        Else
            If frm.Controls.Count > 0 Then
                Dim ctr As Control = frm.Controls(0)
                ctr.Visible = False
                ' Adding the control here removes it from frm's collection, so the panel form is
                ' empty until the control is placed on it again.
                Me.Controls.Add(ctr)
            End If
            TIM_Focus.Stop()
        End If

    End Sub

    ''' <summary>
    ''' Scans only the direct children of node, and each child's Tag must hold a SeriesPoint whose
    ''' Values(0) is compared. Strict comparisons keep the first node on ties: values 3, 7, 7, 1
    ''' give the second node as max and the fourth as min. A node with no children returns Nothing.
    ''' </summary>
    Friend Function GetNodeMaxorMin(ByVal node As TreeNode, ByVal DoMax As Boolean) As TreeNode

        Dim maxnode As TreeNode
        Dim minnode As TreeNode
        Dim maxval As Double = Double.MinValue
        Dim MinVal As Double = Double.MaxValue
        Dim value As Double
        For Each onenode As TreeNode In node.Nodes
            Dim point As SeriesPoint = onenode.Tag
            value = point.Values(0)
            If value > maxval Then
                maxnode = onenode
                maxval = value
            End If
            If value < MinVal Then
                minnode = onenode
                MinVal = value
            End If
        Next
        If DoMax Then
            Return maxnode
        Else
            Return minnode
        End If

    End Function

    ''' <summary>
    ''' Replaces the temporary point annotation with a permanent, user-movable text annotation that
    ''' copies style from LastAnnotation and anchors to the same data point. Does nothing when no
    ''' point annotation is active, and any error is swallowed.
    ''' </summary>
    Public Sub CreateAnnotationfromPoint()
        Try


            If CurrentPointAnnotation Is Nothing Then Exit Sub

            CurrentPointAnnotation.Visible = False

            Dim ANN As TextAnnotation
            ' The name is "A" followed by the current annotation count, so with three annotations
            ' present the new one is named A3.
            ANN = GRA_Data.Annotations.AddTextAnnotation("A" & GRA_Data.Annotations.Count, CurrentPointAnnotation.Text)
            ANN.RuntimeAnchoring = True
            ANN.RuntimeMoving = True
            ANN.RuntimeResizing = True
            ANN.RuntimeRotation = True
            ANN.RuntimeAnchoring = True

            'reflects the default graph settings
            ANN.ShapeKind = LastAnnotation.ShapeKind
            ANN.ConnectorStyle = LastAnnotation.ConnectorStyle
            ANN.BackColor = LastAnnotation.BackColor
            ANN.TextColor = LastAnnotation.TextColor
            ANN.Border.Color = LastAnnotation.BorderColor
            ANN.Border.Thickness = LastAnnotation.BorderThickness
            ANN.TextAlignment = StringAlignment.Near
            ANN.AutoSize = True
            ANN.Font = CurrentPointAnnotation.Font

            Dim ptcoord As ControlCoordinates
            If TypeOf GRA_Data.Diagram Is XYDiagram Then
                Dim diagram As XYDiagram = GRA_Data.Diagram
                ptcoord = diagram.DiagramToPoint(CType(CurrentPointAnnotation.Tag, SeriesPoint).NumericalArgument, CType(CurrentPointAnnotation.Tag, SeriesPoint).Values(0))
            Else
                Dim diagram As SwiftPlotDiagram = GRA_Data.Diagram
                ptcoord = diagram.DiagramToPoint(CType(CurrentPointAnnotation.Tag, SeriesPoint).NumericalArgument, CType(CurrentPointAnnotation.Tag, SeriesPoint).Values(0))
            End If

            ' Anchoring in axis values rather than pixels keeps the annotation attached to the
            ' data point when the visible range changes.
            ANN.AnchorPoint = New DevExpress.XtraCharts.PaneAnchorPoint()
            CType(ANN.AnchorPoint, PaneAnchorPoint).AxisXCoordinate.AxisValue = CType(CurrentPointAnnotation.Tag, SeriesPoint).NumericalArgument
            CType(ANN.AnchorPoint, PaneAnchorPoint).AxisYCoordinate.AxisValue = CType(CurrentPointAnnotation.Tag, SeriesPoint).Values(0)
            ANN.ShapePosition = New DevExpress.XtraCharts.RelativePosition()
            Dim position As DevExpress.XtraCharts.RelativePosition = TryCast(ANN.ShapePosition, DevExpress.XtraCharts.RelativePosition)
            position.ConnectorLength = 100

            Dim Datapt As SeriesPoint = CurrentPointAnnotation.Tag
            ' The visible spans give the midpoints used below. With X visible from 0 to 100 and Y
            ' from 0 to 10, the midpoints are 50 and 5.
            Dim xrange As Double = CType(GraphAxisX.VisualRange.MaxValue - GraphAxisX.VisualRange.MinValue, Double)
            Dim yrange As Double = CType(GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue, Double)

            ' The X test compares the argument with the middle of the visible X range, and the Y test
            ' compares the value with the middle of the visible Y range. The four outcomes set the
            ' connector angle to 35, 325, 145 or 215 degrees.
            If Datapt.NumericalArgument < (GraphAxisX.VisualRange.MaxValue - (xrange / 2.0)) Then
                ' Lower-left half. The point (20, 3) gets 35 degrees, and the point (80, 8) falls
                ' to the last branch and gets 215.
                If Datapt.Values(0) < (GraphAxisY.VisualRange.MaxValue - (yrange / 2.0)) Then
                    position.Angle = 35
                Else
                    position.Angle = 325
                End If
            Else
                If Datapt.Values(0) < (GraphAxisY.VisualRange.MaxValue - (yrange / 2.0)) Then
                    position.Angle = 145
                Else
                    position.Angle = 215
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When this control fills its parent, it returns itself plus each Graph_UC inside
    ''' pnlMultiGraph. When it sits in a container named like pnlMultiGraph, it returns its siblings
    ''' instead. In any other placement the function ends without a Return and callers get Nothing.
    ''' </summary>
    Public Function GetAllGraphs() As List(Of Graph_UC)
        Dim ALLGraphs As New List(Of Graph_UC)
        If Me.Dock = DockStyle.Fill Then
            ALLGraphs.Add(Me)
            For Each Graph As Control In pnlMultiGraph.Controls
                If TypeOf Graph Is Graph_UC Then
                    ALLGraphs.Add(Graph)
                End If
            Next
            Return ALLGraphs
        ElseIf Me.Parent.Name = pnlMultiGraph.Name Then
            For Each Graph As Control In Me.Parent.Controls
                If TypeOf Graph Is Graph_UC Then
                    ALLGraphs.Add(Graph)
                End If
                If TypeOf Graph Is Panel Then
                    ' Graph.Parent is the multi-graph container itself, so this adds the control
                    ' two levels above that container.
                    ALLGraphs.Add(Graph.Parent.Parent.Parent) ' Get the ancestor
                End If
            Next
            Return ALLGraphs
        End If

    End Function

#End Region

#Region " Functions associated with links "

    ''' <summary>
    ''' Sets the Y and Y2 side margins to 0.1% of their visible spans, so a Y span from 0 to 200
    ''' gets a margin of 0.2, and removes X margins. Local axes are set before the tiler formats the
    ''' stack with this control, and CheckChanges runs last.
    ''' </summary>
    Public Sub FormatStackedGraphs()
        GraphAxisY.WholeRange.SideMarginsValue = CType((GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue) * 0.001, Double)
        GraphAxisY2.WholeRange.SideMarginsValue = CType((GraphAxisY2.VisualRange.MaxValue - GraphAxisY2.VisualRange.MinValue) * 0.001, Double)
        GraphAxisX.WholeRange.SideMarginsValue = 0
        ResetJunctionSeries()

        If Not docGraphTiler Is Nothing Then
            docGraphTiler.GraphTilerMainUC1.FormatStackedGraphs(Me)
        End If
        CheckChanges()
    End Sub

    ''' <summary>
    ''' Without a tiler there are no stacked graphs to zoom, so the call does nothing.
    ''' </summary>
    Public Sub ZoomStackedGraphs()

        If docGraphTiler Is Nothing Then Exit Sub

        docGraphTiler.GraphTilerMainUC1.ZoomStackedGraphs(Me)

    End Sub

    ''' <summary>
    ''' Flips the tiler header and then reformats, so the stacked layout is recalculated for the new
    ''' header state.
    ''' </summary>
    Private Sub tb_gr_ShowHeader_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_gr_ShowHeader.ItemClick
        docGraphTiler.ShowHeader = Not docGraphTiler.ShowHeader
        FormatStackedGraphs()
    End Sub

    ''' <summary>
    ''' Tag picks the axis: X, Y or Y2. Any other value only toggles the three text boxes, which are
    ''' editable only when autoscale is off. Turning autoscale on resets that axis and shows the
    ''' recomputed range and grid spacing. Turning it off keeps the current values for manual entry.
    ''' Both branches store the flag in GraphGraphset.Format and in the local field.
    ''' </summary>
    Private Sub chkAutoScale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoScale.CheckedChanged
        txtMin.Enabled = Not chkAutoScale.Checked
        txtMax.Enabled = Not chkAutoScale.Checked
        txtMajor.Enabled = Not chkAutoScale.Checked
        If chkAutoScale.Checked Then
            Select Case chkAutoScale.Tag.ToString
                Case "X"
                    ' The reset must come before the range is read, or the text boxes would show
                    ' the range as it was before the reset.
                    GraphReset(GraphAreaEnum.XAxisScale)
                    txtMin.Text = CType(GraphAxisX.WholeRange.MinValue, String)
                    txtMax.Text = CType(GraphAxisX.WholeRange.MaxValue, String)
                    txtMajor.Text = CType(GraphAxisX.NumericScaleOptions.GridSpacing, String)
                    GraphGraphset.Format.AutoScaleX = chkAutoScale.Checked
                    AutoScaleX = chkAutoScale.Checked
                Case "Y"
                    GraphReset(GraphAreaEnum.YAxisScale)
                    txtMin.Text = CType(GraphAxisY.WholeRange.MinValue, String)
                    txtMax.Text = CType(GraphAxisY.WholeRange.MaxValue, String)
                    txtMajor.Text = CType(GraphAxisY.NumericScaleOptions.GridSpacing, String)
                    GraphGraphset.Format.AutoScaleY = chkAutoScale.Checked
                    AutoScaleY = chkAutoScale.Checked
                Case "Y2"
                    GraphReset(GraphAreaEnum.Yaxis2Scale)
                    txtMin.Text = CType(GraphAxisY2.WholeRange.MinValue, String)
                    txtMax.Text = CType(GraphAxisY2.WholeRange.MaxValue, String)
                    txtMajor.Text = CType(GraphAxisY2.NumericScaleOptions.GridSpacing, String)
                    GraphGraphset.Format.AutoScaleY2 = chkAutoScale.Checked
                    AutoScaleY2 = chkAutoScale.Checked
            End Select
        Else
            Select Case chkAutoScale.Tag.ToString
                Case "X"
                    GraphGraphset.Format.AutoScaleX = chkAutoScale.Checked
                    AutoScaleX = chkAutoScale.Checked
                Case "Y"
                    GraphGraphset.Format.AutoScaleY = chkAutoScale.Checked
                    AutoScaleY = chkAutoScale.Checked
                Case "Y2"
                    GraphGraphset.Format.AutoScaleY2 = chkAutoScale.Checked
                    AutoScaleY2 = chkAutoScale.Checked
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Affects only the primary Y axis and keeps base 10 in both states. The zero level is hidden
    ''' in log mode because zero has no logarithm. ShowData(True) redraws with the new scale.
    ''' </summary>
    Private Sub chkLogarithmic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogarithmic.CheckedChanged
        If chkLogarithmic.Checked Then
            GraphAxisY.Logarithmic = True
            GraphAxisY.LogarithmicBase = 10
            GraphAxisY.WholeRange.AlwaysShowZeroLevel = False
        Else
            GraphAxisY.Logarithmic = False
            GraphAxisY.LogarithmicBase = 10
            GraphAxisY.WholeRange.AlwaysShowZeroLevel = True
        End If
        ShowData(True)

    End Sub

#End Region

#Region " Graph Guide "

    ''' <summary>
    ''' The first click turns the button into a check button, checks it and shows the guide. Later
    ''' clicks show or hide the guide by the checked state, unless the guide form reports it is
    ''' deactivating.
    ''' </summary>
    Private Sub tb_gr_GraphGuide_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_gr_GraphGuide.ItemClick
        If tb_gr_GraphGuide.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check Then
        Else
            tb_gr_GraphGuide.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
            tb_gr_GraphGuide.Checked = True
            ShowGraphGuide(tb_gr_GraphGuide.Checked)
        End If

        If Graph.FormGraphGuide.DeActivating Then Exit Sub
        ShowGraphGuide(tb_gr_GraphGuide.Checked)
    End Sub

    ''' <summary>
    ''' Pending messages are processed first. The guide form is created lazily and flagged as
    ''' loading while it animates in. Hiding before the form exists does nothing, and the button's
    ''' pressed state always follows Show.
    ''' </summary>
    Friend Sub ShowGraphGuide(ByVal Show As Boolean)
        Application.DoEvents()
        If Show Then
            If FormGraphGuide Is Nothing Then FormGraphGuide = New GuideFormGraph_Form
            FormGraphGuide.loading = True
            FormGraphGuide.TopMost = False
            FormGraphGuide.StartPosition = FormStartPosition.Manual

            ' The tiler's top-right corner, converted to screen coordinates, is where the guide
            ' appears.
            Dim point As Point = docGraphTiler.PointToScreen(New System.Drawing.Point(docGraphTiler.Width, 0))
            FormGraphGuide.ShowAndAnimate(point)

            FormGraphGuide.loading = False
        Else
            If FormGraphGuide Is Nothing Then
            Else
                FormGraphGuide.HideAndAnimate()
            End If
        End If

        tb_gr_GraphGuide.Pressed = Show
    End Sub

    ''' <summary>
    ''' When auto-show is off the timer stops itself. Otherwise it waits for these conditions: the
    ''' main window is loaded, no graph exists yet, the graph results window is primary, no progress
    ''' form is showing, and the scenario panel is visible and docked left or right. Then it shows
    ''' the guide once and stops.
    ''' </summary>
    Private Sub Tim_GraphGuide_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tim_GraphGuide.Tick
        If ComponentData.GuideSettings.AutoShowGraphGuide Then
        Else
            Tim_GraphGuide.Stop()
        End If
        If Me.Parent Is Nothing Then Exit Sub
        If FORMMDI.Loaded And Not GraphExists And FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW And ComponentData.GuideSettings.AutoShowGraphGuide Then
            If FORMSolutionProgress IsNot Nothing AndAlso FORMSolutionProgress.Visible Then
            Else
                If FORMMDI.DockLayer.DockPanelScenario.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                    If FORMMDI.DockLayer.DockPanelScenario.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left Or FORMMDI.DockLayer.DockPanelScenario.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right Then
                        Me.Invalidate()
                        Tim_GraphGuide.Stop()
                        ' The interval is only stored here and takes effect if the timer is
                        ' started again.
                        Tim_GraphGuide.Interval = 500
                        Application.DoEvents()
                        ShowGraphGuide(True)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region " Format Table XY "

    Private Sub RangeControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RangeControl1.Click
    End Sub

    Private Sub RangeControl1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RangeControl1.MouseMove

    End Sub

    ''' <summary>
    ''' Mouse release on the range control and chart scrolling both set RangeChanged. Nothing in
    ''' these handlers clears it.
    ''' </summary>
    Private Sub RangeControl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RangeControl1.MouseUp
        RangeChanged = True
    End Sub

    Private Sub GRA_Data_Scroll(ByVal sender As Object, ByVal e As DevExpress.XtraCharts.ChartScrollEventArgs) Handles GRA_Data.Scroll
        RangeChanged = True
    End Sub

#End Region

#Region " Time Animation timer label "

    Private Sub lblAnimation_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAnimation.LocationChanged

    End Sub

    ''' <summary>
    ''' A left press starts a drag and records where inside the label it was grabbed. A right press
    ''' opens the time options panel instead.
    ''' </summary>
    Private Sub lblAnimation_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblAnimation.MouseDown
        If e.Button = MouseButtons.Left Then
            drag = True
            mousex = e.X
            mousey = e.Y
            PositionChanged = False

        ElseIf e.Button = MouseButtons.Right Then
            LoadControlForm(pnlTimeOptions, False, False)
        End If
    End Sub

    Private Sub lblAnimation_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblAnimation.MouseMove
        If drag Then
            ' Mouse coordinates are relative to the label, so each move shifts the label by how
            ' far the pointer left the grab offset. Grabbed at x 5 with the pointer now at 12,
            ' Left grows by 7.
            lblAnimation.Left = lblAnimation.Left + e.X - mousex
            lblAnimation.Top = lblAnimation.Top + e.Y - mousey
            lblAnimation.BringToFront()
            PositionChanged = True
        End If
    End Sub

    Private Sub lblAnimation_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblAnimation.MouseUp
        drag = False
        ' Settings are saved only when the label actually moved, and ResizeMe runs on every
        ' release.
        If PositionChanged Then TimeSettingsSave()
        ResizeMe()
    End Sub

    ''' <summary>
    ''' Fills the units menu and syncs the font-size slider and its caption with the label's current
    ''' size before the menu opens.
    ''' </summary>
    Private Sub cmTimeLabel_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoadTimeUnits()
        tblTime.Value = lblAnimation.Font.SizeInPoints
        lblFontTime.Text = tblTime.Value
    End Sub

    ''' <summary>
    ''' Builds the units menu once, only while it has no links. It adds one check button per unit in
    ''' the profile animation combo, marks the current unit, and wires each button to
    ''' Timeunitclicked.
    ''' </summary>
    Public Sub LoadTimeUnits()
        If tb_gr_timeUnits.ItemLinks.Count = 0 Then
            For Each Unit As AFTListItem In FORMGraphData.cmb_ProfileAnimationTimeUnits.Items
                Dim tb As New BarButtonItem
                tb.Caption = Unit.Name
                tb.ButtonStyle = BarButtonStyle.Check
                tb_gr_timeUnits.ItemLinks.Add(tb)
                If AnimtaionTimeUnits = Unit.Name Then tb.Down = True
                AddHandler tb.ItemClick, AddressOf Timeunitclicked
            Next
        End If
    End Sub

    ''' <summary>
    ''' Acts like a radio group: all unit buttons are cleared, the clicked one is set, and its
    ''' caption becomes the unit before the label is refreshed and saved.
    ''' </summary>
    Public Sub Timeunitclicked(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        For Each b As BarButtonItem In tb_gr_timeUnits.CommandLinks
            b.Down = False
        Next
        CType(e.Item, BarButtonItem).Down = True
        AnimtaionTimeUnits = e.Item.Caption
        UpdateTime()
        TimeSettingsSave()

    End Sub

    ''' <summary>
    ''' Under 1 the time shows two decimals and from 1 up it shows one, so 0.456 becomes 0.46 and
    ''' 12.34 becomes 12.3. The N format also adds group separators for the current culture.
    ''' </summary>
    Public Sub UpdateTime()
        Dim Places As String = CType(Val(lblTimeDecimals.Text), Integer)
        If CurrentTime < 1.0 Then
            Places = CType(2, String)
        Else
            Places = CType(1, String)
        End If
        lblAnimation.Text = "Time (" & GetCustomDisplayUnit(paramValEnum.PARAM_Time, AnimtaionTimeUnits) & "): " & CurrentTime.ToString("N" & Places)
    End Sub

    Private Sub tbTimeDecimals_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles tbTimeDecimals.Scroll
        lblTimeDecimals.Text = tbTimeDecimals.Value
        UpdateTime()
        TimeSettingsSave()
    End Sub

    Private Sub tblTime_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles tblTime.Scroll
        ' The label's font is rebuilt from its family name at the slider's size in points.
        lblAnimation.Font = New System.Drawing.Font(lblAnimation.Font.FontFamily.Name, tblTime.Value)
        lblFontTime.Text = tblTime.Value
        TimeSettingsSave()
    End Sub
    Private Sub cmTimeLabel_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetTimeLabel()
    End Sub

    ''' <summary>
    ''' Hides the label when the control has no parent, and also clears TimeLabelShow when the
    ''' control sits in the multi-graph container. Other types than animation, isovalue and profile
    ''' hide both the label and its toggle button. Errors are swallowed.
    ''' </summary>
    Public Sub SetTimeLabel()
        Try
            If Me.Parent Is Nothing Then
                lblAnimation.Visible = False
            ElseIf Me.Parent.Name = pnlMultiGraph.Name Then
                lblAnimation.Visible = False
                TimeLabelShow = False
            Else

                Select Case AnimationType
                    Case paramValEnum.PARAM_ANIMATION, paramValEnum.PARAM_ISOVAL, paramValEnum.PARAM_PROFILE
                        ' For these types the label moves onto pnlTime at its saved position with
                        ' a white background.
                        pnlTime.Controls.Add(lblAnimation)
                        If Not lblAnimation.Top = TimeLabelLocY Then lblAnimation.Top = TimeLabelLocY
                        If Not lblAnimation.Left = TimeLabelLocX Then lblAnimation.Left = TimeLabelLocX
                        lblAnimation.BackColor = Color.White
                        If lblAnimation.Visible Then
                            ' A visible label is kept on screen. It stays 4 px inside the chart's
                            ' right edge, at least 10 px from the left and top, and 10 px above
                            ' the panel bottom. With a chart 500 wide and a label 120 wide at 400,
                            ' the label's Left becomes 376.
                            If lblAnimation.Left + lblAnimation.Width + 4 > GRA_Data.Width Then lblAnimation.Left = GRA_Data.Width - lblAnimation.Width - 4
                            If lblAnimation.Left < 10 Then lblAnimation.Left = 10
                            If lblAnimation.Top < 10 Then lblAnimation.Top = 10
                            If lblAnimation.Top + lblAnimation.Height + 10 > pnlTime.Height Then lblAnimation.Top = pnlTime.Height - lblAnimation.Height - 10
                        Else
                            ' A hidden label shows the toggle button instead, takes its visibility
                            ' from the button, and parks at the bottom-right corner.
                            tb_gr_TimeShow.Visible = True
                            lblAnimation.Visible = tb_gr_TimeShow.Checked
                            lblAnimation.Left = GRA_Data.Width - lblAnimation.Width
                            lblAnimation.Top = Me.Height - lblAnimation.Height
                        End If
                        lblAnimation.BringToFront()
                    Case Else
                        lblAnimation.Visible = False
                        tb_gr_TimeShow.Visible = False
                End Select
            End If
            lblAnimation.Invalidate()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The hand cursor on enter and hover marks the label as draggable, and leaving restores the
    ''' default cursor.
    ''' </summary>
    Private Sub lblAnimation_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAnimation.MouseEnter
        ' Change the cursor to a Hand
        lblAnimation.Cursor = Cursors.Hand
    End Sub

    Private Sub lblAnimation_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAnimation.MouseHover
        ' Change the cursor to a Hand
        lblAnimation.Cursor = Cursors.Hand
    End Sub

    Private Sub lblAnimation_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAnimation.MouseLeave
        ' Change the cursor to the default
        lblAnimation.Cursor = Cursors.Default
    End Sub

#End Region

End Class
