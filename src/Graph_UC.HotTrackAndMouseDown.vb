' Handles mouse interaction on the chart GRA_Data: hover feedback, click and double-click
' dispatch, and drawing of a drag-selection rectangle. OnObjectHotTracked and GRA_Data_MouseDown
' use the same hit rules: JCTrects rectangles first, then fixed pixel margins treated as axis or
' title zones, then the object type the chart reports, so a change to one usually needs the same
' change in the other. A right click over a JCTrects entry does not open a menu at once; it stores
' the entry index in TimerRightMouseDownIdx and leaves TimerRightMouseDown running, and the tick
' handler shows the popup. Left clicks set drag flags and startpoint, and on PFA or
' force-frequency graphs may place selection corners inside the bounds from
' CalculateDiagramBounds. CustomPaint fills and outlines selectionRectangle whenever it is
' non-empty, trimming its height to the part that maps into the diagram.
Imports DevExpress.XtraCharts
Imports CodeBase.GlobalDeclarations
Imports DevExpress.Utils

Partial Class Graph_UC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Sets hottracking and the cursor for whatever is under the mouse, and shows a coordinate
    ''' tooltip for JCTrects entries with empty text. While this graph or the tiler's controller
    ''' graph is playing an animation, hover feedback is switched off and the tooltip is left as it
    ''' is.
    ''' </summary>
    Private Sub OnObjectHotTracked(sender As Object, e As HotTrackEventArgs) Handles GRA_Data.ObjectHotTracked
        'this routine will change the cursor when we are hovering over an item
        If AnimationMode = AnimationModeEnum.AnimationModePlay Or _
           docGraphTiler.ControllerGraphAnimationMode = AnimationModeEnum.AnimationModePlay Then
            hottracking = False
            Exit Sub
        End If
        ' tipdisplayed decides whether tt_graph is hidden below; PointRectHit makes a JCTrects hit
        ' take priority over every other hover rule.
        Dim tipdisplayed As Boolean = False
        Dim PointRectHit As Boolean = False
        ' Only the first rectangle containing the hit point is considered, and Exit For ends the
        ' scan whether or not a tip was shown. Entries with text get the hand cursor but no
        ' tooltip.
        For Each jr As Jrect In JCTrects
            If jr.rect.Contains(e.HitInfo.HitPoint) Then
                PointRectHit = True
                If jr.text = "" Then
                    Dim pt = GRA_Data.Series(jr.point.Series).Points(jr.point.PointIndex)
                    Dim num As Long, den As Long
                    Dim dval As Double = pt.NumericalArgument
                    Dim dval2 As Double = pt.Values(0)
                    ' A point with a NaN coordinate leaves the handler at once, so neither the
                    ' tooltip nor the cursor nor hottracking is changed.
                    If Double.IsNaN(dval2) Or Double.IsNaN(dval) Then Exit Sub
                    ' num takes the larger coordinate and den the smaller, each rounded to Long;
                    ' for argument 3.6 and value 12.2, num = 12 and den = 4. Both are passed to
                    ' FormattedNumber for each axis value.
                    If dval > dval2 Then
                        num = dval
                        den = dval2
                    Else
                        num = dval2
                        den = dval
                    End If
                    Dim txt As String
                    ' Each line of the tip is the trimmed axis title, a colon and the formatted
                    ' value, X first and Y on the next line.
                    txt = DirectCast(Me.GraphAxisX.Title, Title).Text.Trim & ": " & _
                     FormattedNumber(pt.NumericalArgument, den, num, _
                                         OutputData.Digits) & vbCrLf
                    txt = txt & DirectCast(Me.GraphAxisY.Title, Title).Text.Trim & ": " & _
                     FormattedNumber(pt.Values(0), den, num, _
                                         OutputData.Digits)
                    Dim SeriesLegendText As String = DirectCast(GRA_Data.Series(jr.point.Series), SeriesBase).LegendText
                    ' The series legend text is put in front only when the chart holds more than
                    ' one series.
                    If GRA_Data.Series.Count > 1 Then txt = SeriesLegendText & vbCrLf & txt

                    ' The tip appears 20 pixels right of and 40 pixels above the rectangle's
                    ' top-left corner; lasttip keeps the text shown.
                    tt_graph.Show(txt, GRA_Data, New Point(jr.rect.X + 20, jr.rect.Y - 40))
                    lasttip = txt
                    tipdisplayed = True
                End If
                Exit For
            End If
        Next
        ' Any hover that did not produce a tip hides tt_graph, including hovers over JCTrects
        ' entries that have text.
        If tipdisplayed Then
        Else
            tt_graph.Hide(GRA_Data)
        End If
        If PointRectHit Then
            hottracking = True
            Me.Cursor = Cursors.Hand
            Exit Sub
        End If

        ' Over the plot area the cursor is reset to default only when the graph is not zoomed;
        ' otherwise the current cursor is left unchanged.
        If TypeOf (e.Object) Is Diagram Then
            hottracking = True
            If GraphIsZoomed() Then
            Else
                Me.Cursor = Cursors.Default
            End If

        ElseIf e.HitInfo.HitPoint.X < GRA_Data.Left + 100 Then
            ' The zones in this chain match GRA_Data_MouseDown: within 100 pixels of the left
            ' edge, of the right edge when the Y2 axis has a title, of the bottom when docked
            ' Fill, and the top 30 pixels when Top is 3. A zone only counts when the hit object
            ' was not the diagram.
            hottracking = True
            Me.Cursor = Cursors.Hand
        ElseIf e.HitInfo.HitPoint.X > GRA_Data.Width - 100 And
             Not DirectCast(GraphAxisY2.Title, Title).Text = "" Then
            hottracking = True
            Me.Cursor = Cursors.Hand
        ElseIf e.HitInfo.HitPoint.Y > GRA_Data.Height - 100 And Me.Dock = DockStyle.Fill Then
            hottracking = True
            Me.Cursor = Cursors.Hand
        ElseIf e.HitInfo.HitPoint.Y < 30 And Me.Top = 3 Then
            hottracking = True
            Me.Cursor = Cursors.Hand
        ElseIf TypeOf (e.Object) Is Axis Or _
            TypeOf (e.Object) Is Legend Or _
            TypeOf (e.Object) Is Title Or _
            TypeOf (e.Object) Is Series Or _
            TypeOf (e.Object) Is SeriesLabelBase Then
            Me.Cursor = Cursors.Hand
            hottracking = True
        Else
            ' Anything else clears hottracking; as with the diagram, the cursor returns to default
            ' only when not zoomed.
            hottracking = False
            If GraphIsZoomed() Then
            Else

                Me.Cursor = Cursors.Default

            End If

        End If
    End Sub

    ''' <summary>
    ''' Reports zoomed when either end of the visual range differs from the whole range on the X or
    ''' the Y axis; Y2 is not compared. For example, an X visual range of 0 to 50 against a whole
    ''' range of 0 to 100 gives True.
    ''' </summary>
    Function GraphIsZoomed() As Boolean
        If Me.GraphAxisX.VisualRange.MinValue = _
            Me.GraphAxisX.WholeRange.MinValue And _
            Me.GraphAxisX.VisualRange.MaxValue = _
            Me.GraphAxisX.WholeRange.MaxValue And _
            Me.GraphAxisY.VisualRange.MinValue = _
            Me.GraphAxisY.WholeRange.MinValue And _
            Me.GraphAxisY.VisualRange.MaxValue = _
            Me.GraphAxisY.WholeRange.MaxValue Then
            Return False
        End If
        Return True

    End Function
    ''' <summary>
    ''' Cancelling selection for the Diagram keeps the plot area from being selected, but
    ''' currentGraphObject is still set to whatever was hit, the diagram included.
    ''' </summary>
    Private Sub OnObjectSelected(sender As Object, e As HotTrackEventArgs) _
        Handles GRA_Data.ObjectSelected

        If TypeOf (e.Object) Is Diagram Then
            e.Cancel = True
        End If
        currentGraphObject = e.Object
    End Sub

    ''' <summary>
    ''' show is overridden in order: forced True when the tiler has no graphs, then forced False
    ''' when the control sits in pnlMultiGraph, so the second rule wins when both apply. A Nothing
    ''' tiler or parent skips its rule, and Visible is written only when it would change.
    ''' </summary>
    Public Sub ShowToolbar(show As Boolean)
        If docGraphTiler Is Nothing Then
            ' this can happen on graph destroy, when docgraphtiler is decoupled 
            ' from Graphcontrol
        Else
            If docGraphTiler.Graphs.Count = 0 Then
                show = True
            End If
        End If
        If Me.Parent Is Nothing Then
        Else
            If Me.Parent.Name = "pnlMultiGraph" Then
                show = False
            End If
        End If
        If tsb_Graph_Results.Visible = show Then
        Else
            tsb_Graph_Results.Visible = show
        End If
    End Sub

    'document is being saved so annotations reflect those in form
    Public Sub AnnotationsRemove()
        ' Snapshots the graph settings into tempgraphset, then moves every annotation whose name
        ' does not start with TEMP, in any case, into AnnotationsSaved and empties the chart's
        ' repository. Both SetProperties calls run while the annotations are still on the chart;
        ' TEMP annotations are cleared without being saved.
        AnnotationsSaved.Clear() 'remove any lingering annotations.
        tempgraphset.SetProperties(GraphGraphset.GetProperties)
        tempgraphset.Format.SetProperties(Me)
        For Each annot As TextAnnotation In GRA_Data.AnnotationRepository
            If annot.Name.ToUpper.StartsWith("TEMP") Then
            Else
                AnnotationsSaved.Add(annot)
            End If
        Next
        GRA_Data.AnnotationRepository.Clear()

    End Sub
    ''' <summary>
    ''' Hands this control to the format's AnnotationsAdd, then resets Graph.LastAnnotation to a
    ''' blank annotation and empties the format's annotation list, so a repeated call finds nothing
    ''' left in that list.
    ''' </summary>
    Public Sub AnnotationsAdd()

        tempgraphset.Format.AnnotationsAdd(Me)
        'Annotations from this graph context are now comitted to the tempgraphformat
        Graph.LastAnnotation = New CGraphSetFormat.Annotation("")
        tempgraphset.Format.Annotations.Clear()

    End Sub

    ''' <summary>
    ''' Auto-implemented lists with no initializer; they stay Nothing until assigned.
    ''' </summary>
    Friend Property SeriesPipesAndSections As List(Of PipeAndSection)
    Friend Property SeriesForceVsFrequency As List(Of SeriesAndPointIndex)
    Friend Property PFARecords As List(Of SeriesAndPointIndex)
    Friend Property MSPRecords As List(Of SeriesAndPointIndex)

    Public Sub AddPFARecords(Optional ViaGraphList As Boolean = False)

    End Sub

    ''' <summary>
    ''' Acts on a pending right click over a JCTrects entry. An empty index means nothing is pending
    ''' and the timer keeps running; otherwise the index string, such as 12 from J12, goes through
    ''' CInt, JctIndexFromTag and JctObj and is shown as a select-data popup, then the timer stops
    ''' and the index is cleared so the popup appears once.
    ''' </summary>
    Friend Sub TimerRightMouseDown_Tick(sender As Object, e As EventArgs) _
    Handles TimerRightMouseDown.Tick
        If TimerRightMouseDownIdx.Trim = "" Then
        Else
            globalToolTipShow(JctObj(JctIndexFromTag(CInt(TimerRightMouseDownIdx))), _
                               GRA_Data, PopUpConstants.popupSelectData, True)

            TimerRightMouseDown.Stop()
            TimerRightMouseDownIdx = ""
        End If
    End Sub
    Private Sub GRA_Data_MouseDown(sender As Object, e As _
            System.Windows.Forms.MouseEventArgs) Handles GRA_Data.MouseDown
        MouseDownLoc = e.Location
        FORMMDI.DeactivateHelperForms(False)
        tb_Gr_Label.Visible = True
        ' Any click while playing pauses both this graph and the tiler's controller graph.
        If AnimationMode = AnimationModeEnum.AnimationModePlay Or _
            docGraphTiler.ControllerGraphAnimationMode = _
            AnimationModeEnum.AnimationModePlay Then
            AnimationMode = AnimationModeEnum.AnimationModePause  'Animation is returned to pause
            docGraphTiler.ControllerGraph.AnimationMode = _
                AnimationModeEnum.AnimationModePause  ' when returning to ready graph.
        End If
        Try
            ' Hit info is computed once for both branches. Any exception after this point is
            ' swallowed by the outer Catch, and doTextchange and CheckChanges still run unless an
            ' Exit Sub left earlier.
            Dim hitinf As ChartHitInfo = GRA_Data.CalcHitInfo(e.Location, True)
            cmGraphObject.Text = "" ' reset in case none is referenced.
            Select Case e.Clicks
                ' A double left click opens the edit form on an annotation, ignores the legend,
                ' and for anything else opens data selection when output exists and the tool is
                ' enabled, then makes this graph the form child.
                Case 2
                    If e.Button = MouseButtons.Left Then
                        Select Case hitinf.HitTest
                            Case ChartHitTest.Annotation
                                Try
                                    ' This name test is exact and case-sensitive, unlike the TEMP
                                    ' prefix test in AnnotationsRemove.
                                    If hitinf.HitObject.name = "temp" Then
                                    Else
                                        Dim aForm As New GraphAnnotation_Form
                                        Dim editedLabel As TextAnnotation = Nothing
                                        Try
                                            editedLabel = DirectCast(hitinf.HitObject, TextAnnotation)
                                            aForm.CurrentLabel = editedLabel
                                            ' RuntimeMoving is off while the modal form is open
                                            ' and restored in Finally even if the form throws;
                                            ' errors are shown in a message box.
                                            editedLabel.RuntimeMoving = False
                                            aForm.ShowDialog()
                                        Finally
                                            If editedLabel IsNot Nothing Then editedLabel.RuntimeMoving = True
                                            aForm.Dispose()
                                        End Try
                                    End If
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Case ChartHitTest.Legend
                            Case Else
                                If OutputData.IsThereOutput And _
                                        tb_GR_SelectGraphData.Enabled Then
                                    SelectGraphData()
                                End If
                                Graph.SetGraphFormChild(Me)
                        End Select
                    End If
                Case 1
                    ' With the crosshair on and the data panel visible, a click turns the
                    ' crosshair off and re-runs the current tree selection: clearing then
                    ' restoring SelectedNode and calling lstData_AfterSelect directly repeats the
                    ' selection handling for the same node. Exit Sub here skips CheckChanges at
                    ' the end.
                    If tb_gr_CrossHair.Checked And panelData.Visible _
                            Then ' cross hair is active 
                        tb_gr_CrossHair.Checked = False
                        GRA_Data.CrosshairEnabled = DefaultBoolean.False
                        Dim nd As TreeNode
                        nd = lstData.SelectedNode
                        lstData.SelectedNode = Nothing
                        lstData.SelectedNode = nd
                        lstData_AfterSelect(lstData, _
                                New TreeViewEventArgs(nd, TreeViewAction.ByMouse))
                        lstData.Focus()
                        Exit Sub
                    End If

                    ' The toolbar is requested only for an ungrouped graph hosted in
                    ' GraphTilerGroup_UC, and ShowToolbar may still override the request.
                    If TypeOf (Me.Parent) Is GraphTilerGroup_UC And
                        docGraphTiler.GraphGroup Is Nothing Then
                        ShowToolbar(True)
                        GRA_Data.BringToFront()
                    Else
                        ShowToolbar(False)
                    End If
                    lblError.Visible = False

                    ResizeMe()
                    If e.Button = MouseButtons.Right Then
                        ' The timer starts before it is known whether a JCTrects entry was hit; it
                        ' is stopped further down when none was.
                        TimerRightMouseDown.Start()
                        ' The X axis format item is offered only when docked Fill; the title item
                        ' depends on pnlMultiGraph holding more than one control or, when not
                        ' filling, on Top being 3.
                        If Me.Dock = DockStyle.Fill Then
                            tb_Gr_FmtAxisX.Visible = True
                            If pnlMultiGraph.Controls.Count > 1 Then
                                tb_Gr_FmtTitle.Visible = False
                            Else
                                tb_Gr_FmtTitle.Visible = True
                            End If
                        Else
                            tb_Gr_FmtAxisX.Visible = False
                            If Me.Top = 3 Then
                                tb_Gr_FmtTitle.Visible = True
                            Else
                                tb_Gr_FmtTitle.Visible = False
                            End If
                            tb_gr_TimeShow.Checked = FORMGraph.tb_gr_TimeShow.Checked
                        End If
                        TimerRightMouseDownIdx = ""
                        ' A hit on a JCTrects entry stores its text without J and exits, leaving
                        ' the timer to show the popup; no context menu opens and CheckChanges is
                        ' not reached.
                        For Each jr As Jrect In JCTrects
                            If jr.rect.Contains(e.Location) Then
                                TimerRightMouseDownIdx = jr.text.Replace("J", "")
                                Exit Sub
                            End If
                        Next
                        TimerRightMouseDown.Stop()
                        Select Case hitinf.HitTest
                            Case ChartHitTest.Annotation
                                currentGraphObject = hitinf.HitObject
                                ' The annotation that is CurrentPointAnnotation offers only the
                                ' create-annotation-for-point item; any other annotation offers
                                ' label and delete. The PFA table items stay hidden in both cases.
                                If currentGraphObject Is CurrentPointAnnotation Then
                                    tb_Gr_Label.Visible = False
                                    tb_gr_DeleteAnnot.Visible = False
                                    tb_gr_CreateAnnotationforPoint.Visible = True
                                    tb_gr_AddToPFATable.Visible = False
                                    tb_gr_RemoveFromPFATable.Visible = False

                                Else
                                    tb_Gr_Label.Visible = True
                                    tb_gr_DeleteAnnot.Visible = True
                                    tb_gr_CreateAnnotationforPoint.Visible = False
                                    tb_gr_AddToPFATable.Visible = False
                                    tb_gr_RemoveFromPFATable.Visible = False

                                End If
                                cmAnnotsi.ShowPopup(System.Windows.Forms.Cursor.Position)
                            Case ChartHitTest.AxisTitle
                                ' The axis is chosen from the hit object's ToString: containing X
                                ' gives the X axis, else containing 2 gives Y2, else Y. The X test
                                ' comes first, so a string containing both goes to X.
                                If hitinf.HitObject.ToString.Contains("X") Then
                                    SetupFormatMenu(GraphAreaEnum.XAxis, False)
                                ElseIf _
                                    hitinf.HitObject.ToString.Contains("2") Then
                                    SetupFormatMenu(GraphAreaEnum.YAxis2, False)
                                Else
                                    SetupFormatMenu(GraphAreaEnum.YAxis, False)
                                End If
                                LoadControlForm(pnlTextScale, False, True)
                            Case ChartHitTest.ChartTitle
                                SetupFormatMenu(GraphAreaEnum.Header, False)
                                LoadControlForm(pnlTextScale, False, False)
                            Case ChartHitTest.Legend
                                SetupFormatMenu(GraphAreaEnum.Legend, False)
                                LoadControlForm(pnlLegendPop, False, True)
                            Case ChartHitTest.Series
                                SetupFormatMenu(GraphAreaEnum.Series, False)

                            ' A hit on a series label does nothing.
                            Case ChartHitTest.SeriesLabel

                            Case ChartHitTest.Diagram
                                SetupFormatMenu(GraphAreaEnum.Graph, False)
                                cmGraphsi.ShowPopup(System.Windows.Forms.Cursor.Position)
                            Case Else
                                ' Clicks on no chart element use the same margin zones as hover,
                                ' tested here with e.X and e.Y; a click outside every zone opens
                                ' the graph menu.
                                If e.X < GRA_Data.Left + 100 Then
                                    SetupFormatMenu(GraphAreaEnum.YAxis, False)
                                    LoadControlForm(pnlTextScale, False, True)
                                ElseIf e.X > GRA_Data.Width - 100 And
                                         Not DirectCast(GraphAxisY2.Title, Title).Text = "" Then
                                    SetupFormatMenu(GraphAreaEnum.YAxis2, False)
                                    LoadControlForm(pnlTextScale, False, True)
                                ElseIf e.Y > GRA_Data.Height - 100 And Me.Dock = DockStyle.Fill Then
                                    SetupFormatMenu(GraphAreaEnum.XAxis, False)
                                    LoadControlForm(pnlTextScale, False, True)
                                ElseIf e.Y < 30 And Me.Top = 3 Then
                                    SetupFormatMenu(GraphAreaEnum.Header, False)
                                    LoadControlForm(pnlTextScale, False, True)
                                Else
                                    SetupFormatMenu(GraphAreaEnum.Graph, False)
                                    cmGraphsi.ShowPopup(System.Windows.Forms.Cursor.Position)
                                End If

                        End Select

                    Else 'left button 
                        ' startpoint stays at (-100, -100) unless an axis title, chart title,
                        ' legend or margin zone is hit, in which case it becomes e.Location along
                        ' with the matching drag flag. Annotation hits do nothing here.
                        startpoint = New PointF(-100, -100)
                        Select Case hitinf.HitTest
                            Case ChartHitTest.Annotation
                            Case ChartHitTest.AxisTitle
                                If hitinf.HitObject.ToString.Contains("X") Then
                                    StartAxisXDrag = True
                                    startpoint = e.Location
                                ElseIf hitinf.HitObject.ToString.Contains("2") Then
                                    StartAxisY2Drag = True
                                    startpoint = e.Location
                                Else
                                    StartAxisYDrag = True
                                    startpoint = e.Location
                                End If
                            Case ChartHitTest.ChartTitle
                                StartTitleDrag = True
                                startpoint = e.Location

                            Case ChartHitTest.Legend
                                StartLegendDrag = True
                                startpoint = e.Location

                            Case Else
                                ' These margin checks use hitinf.HitPoint, while the right-button
                                ' branch uses e.X and e.Y.
                                If hitinf.HitPoint.X < GRA_Data.Left + 100 Then
                                    StartAxisYDrag = True
                                    startpoint = e.Location
                                ElseIf hitinf.HitPoint.X > GRA_Data.Width - 100 And
                                         Not DirectCast(GraphAxisY2.Title, Title).Text = "" Then
                                    StartAxisY2Drag = True
                                    startpoint = e.Location
                                ElseIf hitinf.HitPoint.Y > GRA_Data.Height - 100 And Me.Dock = DockStyle.Fill Then
                                    StartAxisXDrag = True
                                    startpoint = e.Location
                                End If
                                ' Every click that reaches this branch makes this graph the form
                                ' child, whether or not a margin zone matched.
                                Graph.SetGraphFormChild(Me)
                                ' Only PFA and force-frequency graphs whose X axis shows its whole
                                ' range start a selection: the view is reset by Zoom100,
                                ' annotations are stashed by AnnotationsRemove, and a click inside
                                ' the diagram bounds places both corners at the click X, the last
                                ' at the bottom and the first at the top.
                                If GraphGraphset.GraphType = _
                                    GraphData_Form.formusageEnum.formusagePFA _
                                    OrElse GraphGraphset.GraphType = _
                                    GraphData_Form.formusageEnum.formusageForceFrequencyData _
                                     Then

                                    If Me.GraphAxisX.VisualRange.MinValue = _
                                        Me.GraphAxisX.WholeRange.MinValue And _
                                        Me.GraphAxisX.VisualRange.MaxValue = _
                                        Me.GraphAxisX.WholeRange.MaxValue Then
                                        Zoom100()
                                        AnnotationsRemove()
                                        Dim dgbounds As RectangleF = CalculateDiagramBounds()
                                        If dgbounds.Contains(e.Location) Then
                                            lastSelectionCorner = New Point(e.Location.X, _
                                                                 dgbounds.Bottom)
                                            firstSelectionCorner = _
                                                New Point(lastSelectionCorner.X, dgbounds.Top)
                                        End If
                                    End If
                                End If


                        End Select

                    End If
            End Select


        Catch ex As Exception

        End Try
        ' Runs after every click that did not leave early, including clicks whose hit processing
        ' threw.
        doTextchange = True
        CheckChanges()
    End Sub
    ''' <summary>
    ''' Converts the visual-range corners, widened by side margins, to pixels and puts them in order
    ''' with CreateRectangle; returns RectangleF.Empty when the diagram is not a SwiftPlotDiagram.
    ''' </summary>
    Private Function CalculateDiagramBounds() As RectangleF
        Dim xydiagram As SwiftPlotDiagram =
           TryCast(GRA_Data.Diagram, SwiftPlotDiagram)
        If xydiagram IsNot Nothing Then
            Dim minDiagramPoint As PointF =
                xydiagram.DiagramToPoint(GetRangeMinValue(xydiagram.AxisX.
                VisualRange), GetRangeMinValue(xydiagram.AxisY.VisualRange)).Point
            Dim maxDiagramPoint As PointF =
                xydiagram.DiagramToPoint(GetRangeMaxValue(xydiagram.AxisX.
                VisualRange), GetRangeMaxValue(xydiagram.AxisY.VisualRange)).Point
            Return CreateRectangle(minDiagramPoint, maxDiagramPoint)
        Else
            Return RectangleF.Empty
        End If
    End Function
    ''' <summary>
    ''' Widens the range by its side margin: MinValue 0 with SideMarginsValue 0.5 gives -0.5.
    ''' MinValue must convert to Double.
    ''' </summary>
    Private Function GetRangeMinValue(ByVal range As VisualRange) As Double
        Return (CDbl(range.MinValue)) - range.SideMarginsValue
    End Function
    ''' <summary>
    ''' MaxValue 100 with SideMarginsValue 0.5 gives 100.5.
    ''' </summary>
    Private Function GetRangeMaxValue(ByVal range As VisualRange) As Double
        Return CDbl(range.MaxValue) + range.SideMarginsValue
    End Function
    ''' <summary>
    ''' Builds a rectangle from two opposite corners given in any order: (50, 300) and (450, 20)
    ''' give X 50, Y 20, width 400, height 280.
    ''' </summary>
    Friend Shared Function CreateRectangle(ByVal corner1 As PointF, ByVal corner2 As PointF) As RectangleF
        Dim x As Single = If((corner1.X < corner2.X), corner1.X, corner2.X)
        Dim y As Single = If((corner1.Y < corner2.Y), corner1.Y, corner2.Y)
        Dim width As Single = Math.Abs(corner1.X - corner2.X)
        Dim height As Single = Math.Abs(corner1.Y - corner2.Y)
        Return New RectangleF(x, y, width, height)
    End Function
    ''' <summary>
    ''' Clamps X to lie from Left to Right minus 1, so with bounds spanning X 10 to 200, X 250
    ''' becomes 199; the returned Y is always bounds.Bottom.
    ''' </summary>
    Friend Shared Function GetLastSelectionCornerPosition(ByVal p As Point, _
                                                          ByVal bounds As RectangleF) As Point
        If p.X < bounds.Left Then
            p.X = CInt(bounds.Left)
        Else
            If p.X > bounds.Right Then
                p.X = CInt(bounds.Right - 1)
            End If
        End If
        If p.Y < bounds.Top Then
            p.Y = CInt(bounds.Top)
        Else
            If p.Y > bounds.Bottom Then
                p.Y = CInt(bounds.Bottom - 1)
            End If
        End If
        p.Y = CInt(bounds.Bottom)
        Return p
    End Function

    Private Sub GRA_Data_CustomPaint(sender As Object, e As _
            CustomPaintEventArgs) Handles GRA_Data.CustomPaint

        ' Indicate that the selection is performed when dragging occurs.
        Dim g As System.Drawing.Graphics = e.Graphics

        ' Nothing is drawn while selectionRectangle is empty.
        If Not selectionRectangle.IsEmpty Then

            ' Check that the right bound of selectionRectangle can be converted to 
            ' a point within the actual diagram borders. 
            Dim diagram As SwiftPlotDiagram = TryCast(GRA_Data.Diagram, SwiftPlotDiagram)
            ' When the bottom-right corner falls outside the diagram, y moves up 2 pixels at a
            ' time until PointToDiagram gives a coordinate, and the stored rectangle's height is
            ' cut to end there; if y drops below 0 first, nothing is drawn. Top 40, Bottom 310 and
            ' a first valid y of 300 give a height of 260.
            Dim diagramCoord As DiagramCoordinates = diagram.PointToDiagram(New Point(CInt(selectionRectangle.Right), CInt(selectionRectangle.Bottom)))
            If diagramCoord.IsEmpty Then
                ' Modify the height of the selection rect due to its turning into an empty DiagramCoordinates object.
                Dim y As Integer = CInt(selectionRectangle.Bottom)
                Do While diagramCoord.IsEmpty
                    y -= 2
                    diagramCoord = diagram.PointToDiagram(New Point(CInt(selectionRectangle.Right), y))
                    If y < 0 Then
                        Exit Sub
                    End If
                Loop
                selectionRectangle = New RectangleF(selectionRectangle.Left, selectionRectangle.Top, _
                                                          selectionRectangle.Width, CSng(y) - selectionRectangle.Top)
            End If
            ' Draw the selection rectangle.
            Using selBrush As New SolidBrush(selectionRectColor)
                ' The rectangle is filled and then outlined; the brush and pen are released by
                ' their Using blocks.
                g.FillRectangle(selBrush, selectionRectangle)
            End Using
            Using selPen As New Pen(selectionRectBorderColor)
                g.DrawRectangle(selPen, selectionRectangle.X, selectionRectangle.Y, selectionRectangle.Width, selectionRectangle.Height)
            End Using
        End If
    End Sub


End Class
