' Paints overlays on the GRA_Data chart on every repaint, in a fixed order so later layers draw
' over earlier ones: a magenta mouse crosshair with axis value boxes, a red vertical marker at
' ShowTimeValue, boxed junction labels from Jseries, red dots for PFARecords, and series-coloured
' X markers for PFARecords and MSPRecords. Chart values become control pixels through the
' diagram's PointToDiagram and DiagramToPoint conversions. They are checked against the visual
' ranges of GraphAxisX and GraphAxisY and against the pixel rectangle from GetPaneRectangle.
' JCTrects is emptied before the label layer and refilled by the label, dot and marker layers, so
' after a paint it holds the rectangles placed in that pass. Each layer sits in its own Try whose
' Catch discards errors, so a failure in one layer leaves the later ones to draw.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports Arrow.CommonStrings
Imports C1.C1Excel
Imports System.ServiceModel.Channels
Imports C1.Win.C1Preview
Imports System.ServiceModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraCharts.Printing


Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Runs on every repaint of GRA_Data, including repaints forced by the Invalidate calls that
    ''' sibling Graph_UC controls make on this chart.
    ''' </summary>
    Private Sub GRA_Data_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GRA_Data.Paint

        ' Without a graph nothing is drawn, not even the later overlays, and JCTrects keeps
        ' whatever it held from the previous paint.
        If GraphExists = False Then Exit Sub
        ' CheckOtherGraphs runs on any paint while CheckedOtherGraphs is False, before any overlay
        ' is drawn.
        If CheckedOtherGraphs = False Then
            CheckOtherGraphs()
        End If

        ' In special concat mode, on this control or on docGraphTiler, only the crosshair layer is
        ' skipped; the time marker and point overlays below still draw.
        If SpecialConcatMode = True Or docGraphTiler.SpecialConcatMode = True Then

        Else
            ' The same holds for animation play: no crosshair while this graph or the tiler's
            ' controller is playing.
            If AnimationMode = AnimationModeEnum.AnimationModePlay Or docGraphTiler.ControllerGraphAnimationMode = AnimationModeEnum.AnimationModePlay Then

            Else

                ' Errors in the crosshair layer are swallowed here so the time marker and overlays
                ' after this block still draw.
                Try
                    'draw the tool tip

                    If GRA_Data.Series.Count = 0 And lblError.Text = "" Then 'No Data to display

                    Else
                        ' The crosshair is hand-drawn only when the chart's built-in crosshair is
                        ' off, so the two are never shown together.
                        If Me.GRA_Data.CrosshairEnabled = False Then

                            Dim textcolor As Color = Color.FromArgb(222, 57, 205)
                            e.Graphics.SmoothingMode = SmoothingMode.HighQuality
                            ' The pane rectangle gives the pixel bounds the crosshair lines span,
                            ' and the value boxes are placed just outside it.
                            Dim PaneRect As Rectangle = GetPaneRectangle()

                            Dim d As DevExpress.XtraCharts.DiagramCoordinates

                            ' Mouse-to-value conversion is done only for a SwiftPlotDiagram.
                            If TypeOf GRA_Data.Diagram Is DevExpress.XtraCharts.SwiftPlotDiagram Then
                                Dim SwiftDia As DevExpress.XtraCharts.SwiftPlotDiagram = CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram)
                                Dim mousePt As Point = GRA_Data.PointToClient(Cursor.Position)
                                ' Clamping the cursor's Y into the pane before conversion keeps
                                ' the point on the diagram, so an X value is still obtained while
                                ' the mouse is above or below the pane.
                                If PaneRect.Top > mousePt.Y Then mousePt.Y = PaneRect.Top
                                If PaneRect.Bottom < mousePt.Y Then mousePt.Y = PaneRect.Bottom
                                d = SwiftDia.PointToDiagram(mousePt)
                            End If

                            ' pad is the inner margin, in pixels, between each value box's edge
                            ' and its text.
                            Dim pad As Integer = 4
                            ' p is the unclamped cursor position; lines and boxes are drawn at it,
                            ' while d came from the clamped copy.
                            Dim p As Point = GRA_Data.PointToClient(Cursor.Position)

                            Dim sf As New StringFormat
                            sf.Alignment = StringAlignment.Center
                            sf.LineAlignment = StringAlignment.Center

                            Using myPen As Pen = New Pen(textcolor), myBrush As SolidBrush = New SolidBrush(textcolor)

                            Dim axisVal As Double

                            ' With the mouse left or right of the pane, the shared crosshair is
                            ' cleared on every other Graph_UC in the same parent, and each whose
                            ' state changes is repainted so the cleared state shows.
                            If p.X < PaneRect.Left Or p.X > PaneRect.Right Or d.AxisX Is Nothing Then
                                'mouse outside the pane: clear the crosshair on the other graphs
                                If Me.Parent.Controls.Count > 1 Then
                                    For Each ctl As Control In Me.Parent.Controls
                                        If TypeOf ctl Is Graph_UC Then
                                            If ctl Is Me Then

                                            Else
                                                Dim wasShown As Boolean = CType(ctl, Graph_UC).ShowCrosshairOther OrElse CType(ctl, Graph_UC).ShowCrosshairOtherValue <> 0
                                                CType(ctl, Graph_UC).ShowCrosshairOther = False
                                                CType(ctl, Graph_UC).ShowCrosshairOtherValue = 0
                                                If wasShown Then CType(ctl, Graph_UC).GRA_Data.Invalidate()
                                            End If
                                        End If
                                    Next
                                End If
                            Else
                                ' X label: the value is formatted with the output digit setting
                                ' and boxed. The box is 8 pixels wider and 2*pad taller than the
                                ' measured text, so text measuring 30 by 13 gives a 38 by 21 box
                                ' with its left edge at p.X - 19 and its top 6 pixels below the
                                ' pane.
                                axisVal = d.GetAxisValue(GraphAxisX).NumericalValue
                                Dim xText As String = FormattedNumber(axisVal, axisVal, axisVal, ComponentData.OutputData.Digits)
                                Dim xSize As SizeF = e.Graphics.MeasureString(xText.ToString, Me.Font)
                                Dim xRect As SizeF = New SizeF(xSize.Width + 8, xSize.Height + (2 * pad))

                                ' The vertical line spans the full pane height at the cursor's X.
                                e.Graphics.DrawLine(myPen, New Point(p.X, PaneRect.Top), New Point(p.X, PaneRect.Top + PaneRect.Height))
                                ' With the X axis hidden, the line is still drawn but its value
                                ' box is not.
                                If GraphAxisX.Visibility = DevExpress.Utils.DefaultBoolean.False Then
                                    'axis invisible...
                                Else
                                    e.Graphics.FillRectangle(myBrush, New Rectangle(p.X - (xRect.Width / 2), PaneRect.Top + PaneRect.Height + 6, xRect.Width, xRect.Height + 1))
                                    e.Graphics.DrawString(xText, Me.Font, Brushes.White, New Point(p.X - (xRect.Width / 2) + pad, PaneRect.Top + PaneRect.Height + 7 + pad))
                                End If
                            End If

                            ' The horizontal line and Y labels are drawn only while the cursor is
                            ' vertically within the pane; this test uses the unclamped p, so the
                            ' clamping above does not bring them back.
                            If p.Y < PaneRect.Top Or p.Y > PaneRect.Top + PaneRect.Height Or d.AxisY Is Nothing Then

                            Else
                                axisVal = d.GetAxisValue(GraphAxisY).NumericalValue
                                Dim yText As String = FormattedNumber(axisVal, axisVal, axisVal, ComponentData.OutputData.Digits)
                                Dim ySize As SizeF = e.Graphics.MeasureString(yText.ToString, Me.Font)
                                Dim yRect As SizeF = New SizeF(ySize.Width + 8, ySize.Height + (2 * pad))

                                e.Graphics.DrawLine(myPen, New Point(PaneRect.Left, p.Y), New Point(PaneRect.Right, p.Y))
                                ' The Y box sits 6 pixels left of the pane and is centred
                                ' vertically on the cursor, so its right edge is at PaneRect.Left
                                ' - 6.
                                e.Graphics.FillRectangle(myBrush, New Rectangle(PaneRect.Left - yRect.Width - 6, p.Y - (yRect.Height / 2), yRect.Width, yRect.Height + 1))
                                e.Graphics.DrawString(yText, Me.Font, Brushes.White, New Point(PaneRect.Left - yRect.Width - 6 + pad, p.Y - (ySize.Height / 2) + 1))

                                ' The secondary axis is read in its own Try, so an error there
                                ' loses only the right-hand label and not the X and Y labels
                                ' already drawn.
                                Try
                                    'secondary y axis
                                    If d.GetAxisValue(GraphAxisY2) Is Nothing Then

                                    Else
                                        Dim y2Val As Double = d.GetAxisValue(GraphAxisY2).NumericalValue
                                        ' Double.Equals treats NaN as equal to NaN, so this skips
                                        ' the label when the secondary value is NaN.
                                        If y2Val.Equals(Double.NaN) Then

                                        Else
                                            axisVal = y2Val
                                            Dim y2Text As String = FormattedNumber(axisVal, axisVal, axisVal, ComponentData.OutputData.Digits)
                                            Dim y2Size As SizeF = e.Graphics.MeasureString(y2Text.ToString, Me.Font)
                                            Dim y2Rect As SizeF = New SizeF(y2Size.Width + 8, y2Size.Height + (2 * pad))

                                            ' This box mirrors the Y box on the right side of the
                                            ' pane, also 6 pixels out.
                                            e.Graphics.FillRectangle(myBrush, New Rectangle(PaneRect.Right + 6, p.Y - (y2Rect.Height / 2), y2Rect.Width, y2Rect.Height + 1))
                                            e.Graphics.DrawString(y2Text, Me.Font, Brushes.White, New Point(PaneRect.Right + 6 + pad, p.Y - (y2Size.Height / 2) + 1))
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                            End Using

                        End If

                    End If

                Catch
                End Try

            End If
        End If

        ' Time marker layer: drawn whenever ShowTime is True, whatever the mode checks that gated
        ' the crosshair.
        Try
            'draw "showTime" vertical line
            If ShowTime = True Then

                Dim textcolor As Color = Color.Red
                Dim labelpre As String = ""
                Dim StringToDisplay As String
                Dim stv As Double = ShowTimeValue
                ' A value outside the visible X range is pinned to the nearest edge and flagged
                ' with < or >. With a range of 0 to 100, a value of 120 gives stv = 100 and
                ' labelpre = >, so the line sits at the pane's right edge.
                If ShowTimeValue < GraphAxisX.VisualRange.MinValue Then
                    stv = GraphAxisX.VisualRange.MinValue
                    labelpre = "<"
                End If
                If ShowTimeValue > GraphAxisX.VisualRange.MaxValue Then
                    stv = GraphAxisX.VisualRange.MaxValue
                    labelpre = ">"
                End If

                e.Graphics.SmoothingMode = SmoothingMode.HighQuality
                Dim PaneRect As Rectangle = GetPaneRectangle()


                Dim Dia As DevExpress.XtraCharts.XYDiagram
                Dim SwiftDia As DevExpress.XtraCharts.SwiftPlotDiagram
                Dim pt As Point

                Dim d As DevExpress.XtraCharts.DiagramCoordinates

                ' Only the X pixel of this conversion is used for the line; the Y argument, the
                ' top of the visible Y range, keeps the point on the diagram. The SwiftPlot branch
                ' below does the same conversion.
                If TypeOf GRA_Data.Diagram Is DevExpress.XtraCharts.XYDiagram Then
                    Dia = CType(GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram)
                    Dim point1 As DevExpress.XtraCharts.ControlCoordinates = CType(GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram).DiagramToPoint(stv, GraphAxisY.VisualRange.MaxValue)
                    pt = point1.Point
                    d = Dia.PointToDiagram(GRA_Data.PointToClient(point1.Point))
                End If

                If TypeOf GRA_Data.Diagram Is DevExpress.XtraCharts.SwiftPlotDiagram Then
                    SwiftDia = CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram)
                    Dim point1 As DevExpress.XtraCharts.ControlCoordinates = CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(stv, GraphAxisY.VisualRange.MaxValue)
                    pt = point1.Point
                    d = SwiftDia.PointToDiagram(GRA_Data.PointToClient(point1.Point))
                End If

                'calculate size of string
                Dim pad As Integer = 4
                Dim p As Point = pt

                Dim sf As New StringFormat
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center

                Using myPen As Pen = New Pen(textcolor), myBrush As SolidBrush = New SolidBrush(textcolor)

                ' The label is built from the unclamped ShowTimeValue and then replaced by the
                ' bare < or > when the value was clamped, so an off-screen time shows only its
                ' direction.
                Dim timeValue As Double = ShowTimeValue
                Dim sx As Double = timeValue
                StringToDisplay = FormattedNumber(sx, sx, sx, ComponentData.OutputData.Digits)
                If labelpre <> "" Then StringToDisplay = labelpre

                Dim sv As SizeF = e.Graphics.MeasureString(StringToDisplay.ToString, Me.Font)
                Dim rect0 As SizeF = New SizeF(sv.Width + 8, sv.Height + (2 * pad))

                e.Graphics.DrawLine(myPen, New Point(p.X, PaneRect.Top), New Point(p.X, PaneRect.Top + PaneRect.Height))
                If GraphAxisX.Visibility = DevExpress.Utils.DefaultBoolean.False Then
                    'axis invisible...
                Else
                    ' In range, the time gets the same boxed label as the crosshair's X value, but
                    ' in red.
                    If labelpre = "" Then
                        e.Graphics.FillRectangle(myBrush, New Rectangle(p.X - (rect0.Width / 2), PaneRect.Top + PaneRect.Height + 6, rect0.Width, rect0.Height + 1))
                        e.Graphics.DrawString(StringToDisplay, Me.Font, Brushes.White, New Point(p.X - (rect0.Width / 2) + pad, PaneRect.Top + PaneRect.Height + 7 + pad))
                    Else
                        ' When clamped, the arrow is drawn in bold 8-point red with no box, just
                        ' above the pane's bottom edge: to the right of the line for > and to the
                        ' left of it for <.
                        If labelpre = ">" Then
                            Using boldFont As New Font(Me.Font.FontFamily.Name, 8, FontStyle.Bold)
                                e.Graphics.DrawString(StringToDisplay, boldFont, myBrush, New Point(p.X + pad, PaneRect.Top + PaneRect.Height - rect0.Height - 1 + pad))
                            End Using
                        Else
                            Using boldFont As New Font(Me.Font.FontFamily.Name, 8, FontStyle.Bold)
                                e.Graphics.DrawString(StringToDisplay, boldFont, myBrush, New Point(p.X - rect0.Width + pad, PaneRect.Top + PaneRect.Height - rect0.Height + 1 + pad))
                            End Using
                        End If
                    End If
                End If
                End Using
            End If

        Catch
        End Try

        ' Emptied before the label layer so the overlap checks below see only rectangles placed
        ' during this paint.
        JCTrects.Clear()
        Try

            ' Junction labels: each point of Jseries gets its Tag text in a white box with an
            ' orange border, centred horizontally on the point.
            If tb_Gr_ShowJctOverlay.Checked = True Then

                Using labelFont As New Font(Me.Font.FontFamily.Name, 8)
                For Each sPoint As SeriesPoint In Jseries.Points
                    Dim dxDiag As DevExpress.XtraCharts.SwiftPlotDiagram = CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram)
                    ' Argument and first value are converted to control pixels. This cast throws
                    ' for any diagram that is not a SwiftPlotDiagram, and the layer's Catch then
                    ' drops all labels.
                    Dim p As PointF = CType(CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(sPoint.Argument, sPoint.Values(0)).Point(), PointF)
                    Dim sz As SizeF = e.Graphics.MeasureString(sPoint.Tag.ToString, labelFont)
                    sz.Width = sz.Width + 2
                    sz.Height = sz.Height + 2

                    ' Only the X range is checked here, so a label whose point lies above or below
                    ' the visible Y range is still placed.
                    If sPoint.Argument < GraphAxisX.VisualRange.MinValue Or sPoint.Argument > GraphAxisX.VisualRange.MaxValue Then
                        'point off surface
                    Else

                        Dim hh As Single = sz.Height
                        ' A control whose Top is 3 puts its labels wholly above the point; any
                        ' other control lowers the box so the point falls near its upper part.
                        ' With a box height of 16, hh is 6, so the box spans p.Y - 6 to p.Y + 10.
                        If Me.Top = 3 Then
                            'ok...

                        Else
                            'bottom graph
                            hh = (hh / 2) - 2
                        End If

                        Dim rect As Rectangle = New Rectangle(p.X - sz.Width / 2, p.Y - hh, sz.Width, sz.Height)

                        Dim contin2 As Boolean = False

                        ' Each pass moves the box down past every placed rectangle it touches, by
                        ' that rectangle's height plus 2, and repeats until a pass finds no
                        ' overlap; only then is the box recorded. A 16-high box at Y 100 touching
                        ' one 16-high label moves to Y 118. Boxes only move down, so the loop ends
                        ' once the box is clear of all placed ones.
                        While contin2 = False
                            contin2 = True
                            For Each JrectElement As Jrect In JCTrects
                                If JrectElement.rect.IntersectsWith(rect) Then
                                    'relocate location

                                    rect.Y = rect.Y + JrectElement.rect.Height + 2

                                    contin2 = False
                                End If
                            Next
                            If contin2 = True Then
                                Dim newjrect As Jrect = New Jrect
                                newjrect.rect = rect
                                newjrect.text = sPoint.Tag.ToString
                                JCTrects.Add(newjrect)
                            End If
                        End While


                        ' The box is drawn at its final, shifted position, with the text inset 1
                        ' pixel from its left and 2 from its top.
                        e.Graphics.FillRectangle(Brushes.White, rect)
                        e.Graphics.DrawRectangle(Pens.Orange, rect)
                        e.Graphics.DrawString(sPoint.Tag, labelFont, Brushes.Black, New PointF(rect.X + 1, rect.Y + 2))
                    End If

                Next
                End Using
            End If
        Catch ex As Exception
        End Try

        'draw point locations

        Try

            ' PFA dots are drawn only for PFA graphs, and not when the active scenario is an ACA
            ' scenario.
            If GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePFA Then
                If ComponentData.ScenarioMgr.ActiveScenario.ScenarioTypeFlag = i_ScenarioType.ACAScenario Then
                Else
                    For Each sp7 As SeriesAndPointIndex In PFARecords

                        Dim dxDiag As DevExpress.XtraCharts.SwiftPlotDiagram = CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram)

                        ' Each record names a series index and a point index in GRA_Data; an index
                        ' out of range throws and ends this layer through its Catch.
                        Dim sPoint As SeriesPoint = GRA_Data.Series(sp7.Series).Points(sp7.PointIndex)

                        Dim p As PointF = CType(CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(sPoint.Argument, sPoint.Values(0)).Point(), PointF)
                        ' Both coordinates must lie inside the visible ranges; points outside them
                        ' are not drawn.
                        If sPoint.Argument < GraphAxisX.VisualRange.MinValue Or sPoint.Argument > GraphAxisX.VisualRange.MaxValue Or sPoint.Values(0) < GraphAxisY.VisualRange.MinValue Or sPoint.Values(0) > GraphAxisY.VisualRange.MaxValue Then
                            'point off surface
                        Else
                            If GRA_Data.Series(sp7.Series).CheckedInLegend = True Then
                                ' A 6 by 6 dot is centred on the point and pushed down by the same
                                ' overlap loop as the labels. Dots therefore step clear of
                                ' junction labels and of each other, and each placed dot is stored
                                ' with its record in JCTrects.
                                Dim rect As Rectangle = New Rectangle(p.X - 3, p.Y - 3, 6, 6)
                                Dim contin2 As Boolean = False

                                While contin2 = False
                                    contin2 = True
                                    For Each JrectElement As Jrect In JCTrects
                                        If JrectElement.rect.IntersectsWith(rect) Then
                                            'relocate location

                                            rect.Y = rect.Y + JrectElement.rect.Height + 2

                                            contin2 = False
                                        End If
                                    Next
                                    If contin2 = True Then
                                        Dim newjrect As Jrect = New Jrect
                                        newjrect.rect = rect
                                        newjrect.text = ""
                                        newjrect.point = sp7
                                        JCTrects.Add(newjrect)
                                    End If
                                End While

                                e.Graphics.FillEllipse(Brushes.Red, rect)
                                e.Graphics.DrawEllipse(Pens.DarkRed, rect)
                            End If
                        End If
                    Next
                End If
            End If
        Catch
        End Try

        ' Pump system markers: for pump system curve and not-visible graphs, PFARecords and then
        ' MSPRecords each get an X. These are added to JCTrects without the overlap loop, so they
        ' stay exactly on their points and may overlap.
        Try
            'draw point locations

            If GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Or
                    GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageNotvisible Then
                For Each sp7 As SeriesAndPointIndex In PFARecords

                    Dim dxDiag As DevExpress.XtraCharts.SwiftPlotDiagram = CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram)

                    Dim sPoint As SeriesPoint = GRA_Data.Series(sp7.Series).Points(sp7.PointIndex)

                    Dim p As PointF = CType(CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(sPoint.Argument, sPoint.Values(0)).Point(), PointF)
                    If sPoint.Argument < GraphAxisX.VisualRange.MinValue Or sPoint.Argument > GraphAxisX.VisualRange.MaxValue Or sPoint.Values(0) < GraphAxisY.VisualRange.MinValue Or sPoint.Values(0) > GraphAxisY.VisualRange.MaxValue Then
                        'point off surface
                    Else
                        ' NaN fails every comparison in the range test above, so such a point
                        ' reaches this branch; this check skips it.
                        If Double.IsNaN(sPoint.Values(0)) Then
                            Continue For
                        End If

                        ' Markers here need the series both checked in the legend and visible.
                        If GRA_Data.Series(sp7.Series).CheckedInLegend = True And GRA_Data.Series(sp7.Series).Visible = True Then
                            ' An 8 by 8 box is centred on the point, and its two diagonals, drawn
                            ' in the series colour at width 2, form the X.
                            Dim rect As Rectangle = New Rectangle(p.X - 4, p.Y - 4, 8, 8)
                            Dim contin2 As Boolean = False
                            Dim newjrect As New Jrect
                            newjrect.rect = rect
                            newjrect.text = ""
                            newjrect.point = sp7
                            JCTrects.Add(newjrect)
                            Using spen As New Pen(GRA_Data.Series(sp7.Series).View.Color, CSng(2))
                            e.Graphics.DrawLine(spen, rect.X, rect.Bottom, rect.Right, rect.Top)
                            e.Graphics.DrawLine(spen, rect.X, rect.Y, rect.Right, rect.Bottom)
                            End Using
                        End If
                    End If
                Next

                ' MSP markers are drawn after the PFA ones, so they appear on top; only the legend
                ' check applies to them.
                For Each sp7 As SeriesAndPointIndex In MSPRecords

                    Dim dxDiag As DevExpress.XtraCharts.SwiftPlotDiagram = CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram)

                    Dim sPoint As SeriesPoint = GRA_Data.Series(sp7.Series).Points(sp7.PointIndex)

                    Dim p As PointF = CType(CType(GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(sPoint.Argument, sPoint.Values(0)).Point(), PointF)
                    If sPoint.Argument < GraphAxisX.VisualRange.MinValue Or sPoint.Argument > GraphAxisX.VisualRange.MaxValue Or sPoint.Values(0) < GraphAxisY.VisualRange.MinValue Or sPoint.Values(0) > GraphAxisY.VisualRange.MaxValue Then
                        'point off surface
                    Else
                        If GRA_Data.Series(sp7.Series).CheckedInLegend = True Then
                            Dim rect As Rectangle = New Rectangle(p.X - 4, p.Y - 4, 8, 8)
                            Dim contin2 As Boolean = False
                            Dim newjrect As New Jrect
                            newjrect.rect = rect
                            newjrect.text = ""
                            newjrect.point = sp7
                            JCTrects.Add(newjrect)
                            Using spen As New Pen(GRA_Data.Series(sp7.Series).View.Color, CSng(2))
                            e.Graphics.DrawLine(spen, rect.X, rect.Bottom, rect.Right, rect.Top)
                            e.Graphics.DrawLine(spen, rect.X, rect.Y, rect.Right, rect.Bottom)
                            End Using
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

        End Try


    End Sub


End Class
