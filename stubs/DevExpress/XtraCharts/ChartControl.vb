' Stand-in for DevExpress.XtraCharts.ChartControl: a Windows Forms control that keeps series of
' points and draws them as lines and markers on an XY diagram whose axes are scaled to the data (or
' to the ranges the program sets), with titles, a legend, annotations, a crosshair, hit testing,
' wheel zoom and drag scroll, and the custom-draw events the program handles.

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports DevExpress.Utils

Namespace DevExpress.XtraCharts

    ''' <summary>The top of a chart's element tree: it knows the chart.</summary>
    Friend Class ChartRoot
        Inherits ChartElement
        Private ReadOnly _chart As ChartControl
        Friend Sub New(chart As ChartControl)
            _chart = chart
        End Sub
        Friend Overrides ReadOnly Property Chart As ChartControl
            Get
                Return _chart
            End Get
        End Property
    End Class

    Public Class ChartBorderOptions
        Inherits BorderBase
    End Class

    Public Class ChartControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _root As ChartRoot
        Private ReadOnly _series As SeriesCollection
        Private ReadOnly _titles As ChartTitleCollection
        Private ReadOnly _legend As New Legend()
        Private ReadOnly _annotations As AnnotationCollection
        Private ReadOnly _repository As AnnotationRepository
        Private ReadOnly _padding As New RectangleIndents(0)
        Private ReadOnly _border As New ChartBorderOptions()
        Private ReadOnly _crosshairOptions As New CrosshairOptions()
        Private ReadOnly _palettes As New PaletteRepository()
        Private ReadOnly _selected As New List(Of Object)
        Private _diagram As Diagram
        Private _crosshairEnabled As DefaultBoolean = DefaultBoolean.Default
        Private _paletteName As String = "Default"
        Private _initCount As Integer

        ' Layout of the last paint (or of EnsureLayout).
        Private _layoutValid As Boolean
        Private _plot As Rectangle
        Private ReadOnly _titleRects As New List(Of KeyValuePair(Of Title, RectangleF))
        Private ReadOnly _axisRects As New List(Of KeyValuePair(Of Axis2D, Rectangle))
        Private ReadOnly _legendItems As New List(Of KeyValuePair(Of Series, Rectangle))
        Private _legendRect As Rectangle
        Private ReadOnly _autoSteps As New Dictionary(Of Axis2D, Double)

        ' Mouse state.
        Private _crosshairAt As Point?
        Private _dragFrom As Point?
        Private _dragAnnotation As Annotation

        Public Sub New()
            _root = New ChartRoot(Me)
            _series = New SeriesCollection(_root)
            _titles = New ChartTitleCollection(_root)
            _annotations = New AnnotationCollection(_root)
            _repository = New AnnotationRepository(_root)
            For Each e As ChartElement In New ChartElement() {_legend, _padding, _border, _crosshairOptions}
                e.Owner = _root
            Next
            _legend.Name = "Default Legend"
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Size = New Size(300, 200)
        End Sub

#Region "Events"
        Public Event AxisScaleChanged As AxisScaleChangedEventHandler
        Public Event AxisVisualRangeChanged As AxisRangeChangedEventHandler
        Public Event AxisWholeRangeChanged As AxisRangeChangedEventHandler
        Public Event CustomDrawAxisLabel As CustomDrawAxisLabelEventHandler
        Public Event CustomDrawCrosshair As CustomDrawCrosshairEventHandler
        Public Event CustomDrawSeries As CustomDrawSeriesEventHandler
        Public Event CustomDrawSeriesPoint As CustomDrawSeriesPointEventHandler
        Public Event CustomPaint As CustomPaintEventHandler
        Public Event ObjectHotTracked As HotTrackEventHandler
        Public Event ObjectSelected As HotTrackEventHandler
        Public Shadows Event Scroll As ChartScrollEventHandler
        Public Event Zoom As ChartZoomEventHandler

        Protected Overridable Sub OnAxisScaleChanged(e As AxisScaleChangedEventArgs)
            RaiseEvent AxisScaleChanged(Me, e)
        End Sub

        Friend Sub RaiseAxisScaleChanged(axis As Axis2D, oldSpacing As Double, newSpacing As Double)
            OnAxisScaleChanged(New AxisScaleChangedEventArgs(axis, oldSpacing, newSpacing))
        End Sub

        Friend Sub RaiseAxisWholeRangeChanged(axis As Axis2D, oldMin As Object, newMin As Object)
            MarkChanged()
            RaiseEvent AxisWholeRangeChanged(Me, New AxisRangeChangedEventArgs(axis, oldMin, newMin, Nothing, axis.WholeRange.MaxValue))
        End Sub

        Friend Sub RaiseAxisVisualRangeChanged(axis As Axis2D, oldMin As Object, newMin As Object)
            MarkChanged()
            RaiseEvent AxisVisualRangeChanged(Me, New AxisRangeChangedEventArgs(axis, oldMin, newMin, Nothing, axis.VisualRange.MaxValue))
        End Sub
#End Region

#Region "Content"
        ''' <summary>The series drawn, in order.</summary>
        Public ReadOnly Property Series As SeriesCollection
            Get
                Return _series
            End Get
        End Property

        ''' <summary>Sets the series as the designer writes them.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SeriesSerializable As Series()
            Get
                Return _series.ToArray()
            End Get
            Set(value As Series())
                _series.Clear()
                _series.AddRange(value)
            End Set
        End Property

        ''' <summary>The diagram; made to suit the first series when none was set.</summary>
        Public Property Diagram As Diagram
            Get
                If _diagram Is Nothing AndAlso _series.Count > 0 Then
                    If TypeOf _series(0).View Is SwiftPlotSeriesView Then
                        SetDiagram(New SwiftPlotDiagram())
                    ElseIf TypeOf _series(0).View Is XYDiagramSeriesViewBase Then
                        SetDiagram(New XYDiagram())
                    End If
                End If
                Return _diagram
            End Get
            Set(value As Diagram)
                SetDiagram(value)
            End Set
        End Property

        Private Sub SetDiagram(value As Diagram)
            _diagram = value
            If value IsNot Nothing Then value.Owner = _root
            MarkChanged()
        End Sub

        Public ReadOnly Property Titles As ChartTitleCollection
            Get
                Return _titles
            End Get
        End Property

        Public ReadOnly Property Legend As Legend
            Get
                Return _legend
            End Get
        End Property

        ''' <summary>Annotations anchored to the chart or its panes.</summary>
        Public ReadOnly Property Annotations As AnnotationCollection
            Get
                Return _annotations
            End Get
        End Property

        ''' <summary>Every annotation of the chart.</summary>
        Public ReadOnly Property AnnotationRepository As AnnotationRepository
            Get
                Return _repository
            End Get
        End Property

        ''' <summary>Space left free around the chart's content.</summary>
        Public Shadows ReadOnly Property Padding As RectangleIndents
            Get
                Return _padding
            End Get
        End Property

        Public ReadOnly Property BorderOptions As ChartBorderOptions
            Get
                Return _border
            End Get
        End Property

        Public ReadOnly Property CrosshairOptions As CrosshairOptions
            Get
                Return _crosshairOptions
            End Get
        End Property

        Public Property CrosshairEnabled As DefaultBoolean
            Get
                Return _crosshairEnabled
            End Get
            Set(value As DefaultBoolean)
                _crosshairEnabled = value
                If value = DefaultBoolean.False Then _crosshairAt = Nothing
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property PaletteRepository As PaletteRepository
            Get
                Return _palettes
            End Get
        End Property

        ''' <summary>The palette series take their colours from.</summary>
        Public Property PaletteName As String
            Get
                Return _paletteName
            End Get
            Set(value As String)
                _paletteName = If(value, "Default")
                MarkChanged()
            End Set
        End Property

        ''' <summary>The first count colours of the palette, repeating it as needed.</summary>
        Public Function GetPaletteEntries(count As Integer) As PaletteEntry()
            Dim p = If(_palettes(_paletteName), _palettes("Default"))
            Dim result(Math.Max(0, count) - 1) As PaletteEntry
            For i = 0 To count - 1
                result(i) = p(i Mod p.Count)
            Next
            Return result
        End Function

        ''' <summary>Elements the user selected.</summary>
        Public ReadOnly Property SelectedItems As List(Of Object)
            Get
                Return _selected
            End Get
        End Property

        ''' <summary>
        ''' Stored only, and nothing in this stub reads it; DevExpress uses it to hide or shrink
        ''' chart elements when the control is too small to fit them.
        ''' </summary>
        Public Property AutoLayout As Boolean = True
        ''' <summary>
        ''' Stored only: each paint here lays the chart out and draws it afresh, whereas DevExpress
        ''' keeps the drawn chart image in memory when this is set.
        ''' </summary>
        Public Property CacheToMemory As Boolean
        ''' <summary>
        ''' Stored only; this stub has no data binding to refresh, so the setting changes nothing
        ''' here.
        ''' </summary>
        Public Property RefreshDataOnRepaint As Boolean = True
        Public Property RuntimeHitTesting As Boolean = True
        Public Property AppearanceNameSerializable As String = ""
        ''' <summary>
        ''' An Integer stored and never read in this stub, so a left click always selects the
        ''' element under it; DevExpress types it as ElementSelectionMode and selects nothing in its
        ''' default None mode.
        ''' </summary>
        Public Property SelectionMode As Integer

        ''' <summary>A copy with copies of the series (for reading and trimming without touching this chart).</summary>
        Public Function Clone() As ChartControl
            Dim c As New ChartControl()
            For Each s As Series In _series
                Dim s2 As New Series() With {.Name = s.Name, .LegendText = s.LegendText, .Visible = s.Visible, .ShowInLegend = s.ShowInLegend,
                                             .CheckedInLegend = s.CheckedInLegend, .Tag = s.Tag, .ArgumentDataMember = s.ArgumentDataMember}
                s2.View = CType(s.View.Clone(), SeriesViewBase)
                For Each p As SeriesPoint In s.Points
                    s2.Points.Add(CType(p.Clone(), SeriesPoint))
                Next
                c.Series.Add(s2)
            Next
            For Each t As ChartTitle In _titles
                c.Titles.Add(CType(t.Clone(), ChartTitle))
            Next
            Return c
        End Function
#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _initCount > 0 Then _initCount -= 1
            MarkChanged()
        End Sub

        ''' <summary>Something shown changed: lay out again and repaint.</summary>
        Friend Sub MarkChanged()
            _layoutValid = False
            If IsHandleCreated Then MyBase.Invalidate()
        End Sub

        Protected Overrides Sub OnInvalidated(e As InvalidateEventArgs)
            _layoutValid = False
            MyBase.OnInvalidated(e)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            _layoutValid = False
            MyBase.OnResize(e)
        End Sub

        Private Function SeriesColor(s As Series) As Color
            If s.View IsNot Nothing AndAlso Not s.View.Color.IsEmpty Then Return s.View.Color
            Dim i = _series.IndexOf(s)
            Dim entries = GetPaletteEntries(Math.Max(i + 1, 1))
            Return entries(Math.Max(i, 0)).Color
        End Function

        Private Function XYDiagramOrNothing() As XYDiagram2D
            Return TryCast(Diagram, XYDiagram2D)
        End Function

        Private Function LegendSeries() As List(Of Series)
            Return _series.Where(Function(s) s.ShowInLegend AndAlso (s.Visible OrElse _legend.UseCheckBoxes)).ToList()
        End Function

        Private Function LegendShown() As Boolean
            If _legend.Visibility = DefaultBoolean.False Then Return False
            Return LegendSeries().Count > 0
        End Function

#Region "Layout"
        ''' <summary>Lays the chart out unless the last layout still holds.</summary>
        Friend Sub EnsureLayout()
            If _layoutValid Then Return
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp)
                DoLayout(g, ClientRectangle)
            End Using
        End Sub

        Private Sub DoLayout(g As Graphics, bounds As Rectangle)
            _titleRects.Clear()
            _axisRects.Clear()
            _legendItems.Clear()
            _legendRect = Rectangle.Empty
            Dim r As New Rectangle(bounds.Left + _padding.Left, bounds.Top + _padding.Top,
                                   bounds.Width - _padding.Left - _padding.Right, bounds.Height - _padding.Top - _padding.Bottom)
            ' Titles, docked top or bottom.
            Dim top = r.Top, bottom = r.Bottom
            For Each t As ChartTitle In _titles
                If Not t.IsShown Then Continue For
                Dim sz = g.MeasureString(t.Text, t.Font, Math.Max(1, r.Width))
                If t.Dock = ChartTitleDockStyle.Bottom Then
                    bottom -= CInt(Math.Ceiling(sz.Height))
                    _titleRects.Add(New KeyValuePair(Of Title, RectangleF)(t, New RectangleF(r.Left, bottom, r.Width, sz.Height)))
                Else
                    _titleRects.Add(New KeyValuePair(Of Title, RectangleF)(t, New RectangleF(r.Left, top, r.Width, sz.Height)))
                    top += CInt(Math.Ceiling(sz.Height))
                End If
            Next
            r = New Rectangle(r.Left, top, r.Width, Math.Max(0, bottom - top))

            ' Legend: outside places take room from the chart, inside ones are placed on the plot later.
            Dim legendSize = Size.Empty
            Dim items As List(Of Series) = Nothing
            Dim itemSizes As New List(Of Size)
            If LegendShown() Then
                items = LegendSeries()
                Dim checkW = If(_legend.UseCheckBoxes, 14, 0)
                For Each s In items
                    Dim ts = g.MeasureString(If(s.DisplayText = "", " ", s.DisplayText), _legend.Font)
                    itemSizes.Add(New Size(checkW + _legend.MarkerSize.Width + 4 + CInt(Math.Ceiling(ts.Width)), Math.Max(_legend.MarkerSize.Height, CInt(Math.Ceiling(ts.Height))) + 2))
                Next
                Dim horizontal = _legend.Direction = LegendDirection.LeftToRight OrElse _legend.Direction = LegendDirection.RightToLeft
                If horizontal Then
                    legendSize = New Size(itemSizes.Sum(Function(z) z.Width + 6) + 6, itemSizes.Max(Function(z) z.Height) + 8)
                Else
                    legendSize = New Size(itemSizes.Max(Function(z) z.Width) + 12, itemSizes.Sum(Function(z) z.Height) + 8)
                End If
                legendSize = New Size(Math.Min(legendSize.Width, Math.Max(10, r.Width)), Math.Min(legendSize.Height, Math.Max(10, r.Height)))
                Dim lx, ly As Integer
                Dim placed = True
                Select Case _legend.AlignmentHorizontal
                    Case LegendAlignmentHorizontal.LeftOutside
                        lx = r.Left : r = New Rectangle(r.Left + legendSize.Width + 4, r.Top, Math.Max(0, r.Width - legendSize.Width - 4), r.Height)
                        ly = VerticalSpot(r, legendSize.Height)
                    Case LegendAlignmentHorizontal.RightOutside
                        lx = r.Right - legendSize.Width : r = New Rectangle(r.Left, r.Top, Math.Max(0, r.Width - legendSize.Width - 4), r.Height)
                        ly = VerticalSpot(r, legendSize.Height)
                    Case Else
                        placed = False
                End Select
                If Not placed Then
                    Select Case _legend.AlignmentVertical
                        Case LegendAlignmentVertical.TopOutside
                            ly = r.Top : r = New Rectangle(r.Left, r.Top + legendSize.Height + 4, r.Width, Math.Max(0, r.Height - legendSize.Height - 4))
                            lx = HorizontalSpot(r, legendSize.Width) : placed = True
                        Case LegendAlignmentVertical.BottomOutside
                            ly = r.Bottom - legendSize.Height : r = New Rectangle(r.Left, r.Top, r.Width, Math.Max(0, r.Height - legendSize.Height - 4))
                            lx = HorizontalSpot(r, legendSize.Width) : placed = True
                    End Select
                End If
                If placed Then _legendRect = New Rectangle(lx, ly, legendSize.Width, legendSize.Height)
            End If

            ' Axes around the plot area.
            Dim d = XYDiagramOrNothing()
            Dim plot = Rectangle.Inflate(r, -6, -6)
            If d IsNot Nothing Then
                Dim leftW = 0, rightW = 0, bottomH = 0, topH = 0
                Dim sizes As New Dictionary(Of Axis2D, Integer)
                For Each a In d.AllAxes()
                    If Not a.IsShown Then Continue For
                    Dim thick = a.Tickmarks.Length + 3
                    If a.Label.Visible Then
                        Dim maxW = 0, maxH = 0
                        For Each v In a.MajorValues()
                            Dim ls = g.MeasureString(a.Label.Format(v), a.Label.Font)
                            maxW = Math.Max(maxW, CInt(Math.Ceiling(ls.Width)))
                            maxH = Math.Max(maxH, CInt(Math.Ceiling(ls.Height)))
                        Next
                        thick += If(a.IsVertical, maxW, maxH)
                    End If
                    If a.Title.IsShown Then thick += CInt(Math.Ceiling(g.MeasureString(a.Title.Text, a.Title.Font).Height)) + 2
                    sizes(a) = thick
                    If a.IsVertical Then
                        If a.IsSecondary Then rightW += thick Else leftW += thick
                    Else
                        If a.IsSecondary Then topH += thick Else bottomH += thick
                    End If
                Next
                plot = New Rectangle(r.Left + leftW + 4, r.Top + topH + 8, Math.Max(10, r.Width - leftW - rightW - 12), Math.Max(10, r.Height - topH - bottomH - 12))
                ' Strips of the axes, for hit tests and drawing.
                Dim lx = plot.Left, rx = plot.Right, by = plot.Bottom, ty = plot.Top
                For Each kv In sizes
                    Dim a = kv.Key
                    If a.IsVertical Then
                        If a.IsSecondary Then
                            _axisRects.Add(New KeyValuePair(Of Axis2D, Rectangle)(a, New Rectangle(rx, plot.Top, kv.Value, plot.Height))) : rx += kv.Value
                        Else
                            lx -= kv.Value : _axisRects.Add(New KeyValuePair(Of Axis2D, Rectangle)(a, New Rectangle(lx, plot.Top, kv.Value, plot.Height)))
                        End If
                    Else
                        If a.IsSecondary Then
                            ty -= kv.Value : _axisRects.Add(New KeyValuePair(Of Axis2D, Rectangle)(a, New Rectangle(plot.Left, ty, plot.Width, kv.Value)))
                        Else
                            _axisRects.Add(New KeyValuePair(Of Axis2D, Rectangle)(a, New Rectangle(plot.Left, by, plot.Width, kv.Value))) : by += kv.Value
                        End If
                    End If
                Next
                d.PlotBounds = plot
            End If
            _plot = plot

            ' Inside legend places are on the plot area.
            If items IsNot Nothing AndAlso _legendRect.IsEmpty Then
                Dim lx, ly As Integer
                Select Case _legend.AlignmentHorizontal
                    Case LegendAlignmentHorizontal.Left : lx = plot.Left + 4
                    Case LegendAlignmentHorizontal.Center : lx = plot.Left + (plot.Width - legendSize.Width) \ 2
                    Case Else : lx = plot.Right - legendSize.Width - 4
                End Select
                Select Case _legend.AlignmentVertical
                    Case LegendAlignmentVertical.Bottom, LegendAlignmentVertical.BottomOutside : ly = plot.Bottom - legendSize.Height - 4
                    Case LegendAlignmentVertical.Center : ly = plot.Top + (plot.Height - legendSize.Height) \ 2
                    Case Else : ly = plot.Top + 4
                End Select
                _legendRect = New Rectangle(lx, ly, legendSize.Width, legendSize.Height)
            End If
            If items IsNot Nothing Then
                Dim horizontal = _legend.Direction = LegendDirection.LeftToRight OrElse _legend.Direction = LegendDirection.RightToLeft
                Dim order = Enumerable.Range(0, items.Count).ToList()
                If _legend.Direction = LegendDirection.BottomToTop OrElse _legend.Direction = LegendDirection.RightToLeft Then order.Reverse()
                Dim x = _legendRect.Left + 6, y = _legendRect.Top + 4
                For Each i In order
                    _legendItems.Add(New KeyValuePair(Of Series, Rectangle)(items(i), New Rectangle(x, y, itemSizes(i).Width, itemSizes(i).Height)))
                    If horizontal Then x += itemSizes(i).Width + 6 Else y += itemSizes(i).Height
                Next
            End If
            _layoutValid = True

            ' Automatic grid spacing is reported as a scale change.
            If d IsNot Nothing AndAlso _initCount = 0 Then
                For Each a In d.AllAxes().ToList()
                    If Not a.NumericScaleOptions.AutoGrid OrElse a.Logarithmic Then Continue For
                    Dim vals = a.MajorValues()
                    If vals.Count < 2 Then Continue For
                    Dim stepV = (vals(1) - vals(0)) / Math.Pow(10, CInt(a.NumericScaleOptions.GridAlignment))
                    a.NumericScaleOptions.AutoSpacing = stepV
                    Dim old As Double = 0
                    If _autoSteps.TryGetValue(a, old) AndAlso old = stepV Then Continue For
                    _autoSteps(a) = stepV
                    RaiseAxisScaleChanged(a, old, stepV)
                Next
            End If
        End Sub

        Private Function VerticalSpot(r As Rectangle, h As Integer) As Integer
            Select Case _legend.AlignmentVertical
                Case LegendAlignmentVertical.Center : Return r.Top + (r.Height - h) \ 2
                Case LegendAlignmentVertical.Bottom, LegendAlignmentVertical.BottomOutside : Return r.Bottom - h
                Case Else : Return r.Top
            End Select
        End Function

        Private Function HorizontalSpot(r As Rectangle, w As Integer) As Integer
            Select Case _legend.AlignmentHorizontal
                Case LegendAlignmentHorizontal.Left, LegendAlignmentHorizontal.LeftOutside : Return r.Left
                Case LegendAlignmentHorizontal.Right, LegendAlignmentHorizontal.RightOutside : Return r.Right - w
                Case Else : Return r.Left + (r.Width - w) \ 2
            End Select
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            HookContainers()
            Render(e.Graphics, ClientRectangle)
            MyBase.OnPaint(e)
        End Sub

        ' Asked for its image (DrawToBitmap), a container draws its children too on the framework;
        ' Mono's draws only the container itself. So the chart draws itself into a container it sits
        ' in while that container is drawn into a bitmap (Control.DrawToBitmap on the stack).
        Private ReadOnly _containers As New List(Of Control)

        Private Sub HookContainers()
            Dim c = Parent
            Do While c IsNot Nothing
                If Not _containers.Contains(c) Then
                    AddHandler c.Paint, AddressOf ContainerPaint
                    _containers.Add(c)
                End If
                c = c.Parent
            Loop
        End Sub

        Private Sub ContainerPaint(sender As Object, e As PaintEventArgs)
            Dim container = DirectCast(sender, Control)
            If Not Visible OrElse Not IsHandleCreated OrElse Not container.Contains(Me) Then Return
            If Not New StackTrace().GetFrames().Any(Function(f) f.GetMethod()?.Name = "DrawToBitmap" AndAlso f.GetMethod().DeclaringType Is GetType(Control)) Then Return
            Dim r = container.RectangleToClient(RectangleToScreen(ClientRectangle))
            Dim state = e.Graphics.Save()
            e.Graphics.IntersectClip(r)
            e.Graphics.TranslateTransform(r.X, r.Y)
            Render(e.Graphics, ClientRectangle)
            e.Graphics.Restore(state)
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            HookContainers()
            MyBase.OnParentChanged(e)
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            HookContainers()
            MyBase.OnHandleCreated(e)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each c In _containers
                    RemoveHandler c.Paint, AddressOf ContainerPaint
                Next
                _containers.Clear()
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Draws the whole chart into bounds.</summary>
        Private Sub Render(g As Graphics, bounds As Rectangle)
            DoLayout(g, bounds)
            g.Clear(If(BackColor.IsEmpty OrElse BackColor.A = 0, Color.White, BackColor))
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim d = XYDiagramOrNothing()
            If d IsNot Nothing Then DrawDiagram(g, d)
            For Each kv In _titleRects
                DrawText(g, kv.Key.Text, kv.Key.Font, If(kv.Key.TextColor.IsEmpty, Color.FromArgb(64, 64, 64), kv.Key.TextColor), kv.Value, kv.Key.Alignment)
            Next
            If _legendItems.Count > 0 Then DrawLegend(g)
            DrawAnnotations(g, d)
            If d IsNot Nothing AndAlso _crosshairAt.HasValue Then DrawCrosshair(g, d, _crosshairAt.Value)
            RaiseEvent CustomPaint(Me, New CustomPaintEventArgs(g, bounds))
            If _border.Visibility <> DefaultBoolean.False Then
                Using p As New Pen(If(_border.Color.IsEmpty, Color.DarkGray, _border.Color), Math.Max(1, _border.Thickness))
                    Dim half = Math.Max(1, _border.Thickness) \ 2
                    g.DrawRectangle(p, bounds.Left + half, bounds.Top + half, bounds.Width - 1 - 2 * half, bounds.Height - 1 - 2 * half)
                End Using
            End If
        End Sub

        Private Shared Sub DrawText(g As Graphics, text As String, font As Font, color As Color, r As RectangleF, align As StringAlignment)
            Using b As New SolidBrush(color), sf As New StringFormat() With {.Alignment = align, .LineAlignment = StringAlignment.Center}
                g.DrawString(text, font, b, r, sf)
            End Using
        End Sub

        Private Sub DrawDiagram(g As Graphics, d As XYDiagram2D)
            Dim plot = _plot
            Dim pane = d.DefaultPane
            If pane.FillStyle.FillMode <> FillMode.Empty Then
                Using b As New SolidBrush(If(pane.BackColor.IsEmpty, Color.White, pane.BackColor))
                    g.FillRectangle(b, plot)
                End Using
            End If
            Dim axes = d.AllAxes().Where(Function(a) a.IsShown).ToList()
            ' Grid lines.
            For Each a In axes
                If Not a.GridLines.Visible AndAlso Not a.GridLines.MinorVisible Then Continue For
                Dim vals = a.MajorValues()
                Using p = a.GridLines.LineStyle.CreatePen(If(a.GridLines.Color.IsEmpty, Color.Gainsboro, a.GridLines.Color)),
                      mp As New Pen(Color.FromArgb(240, 240, 240))
                    If a.GridLines.MinorVisible Then
                        For Each v In MinorValues(a, vals)
                            DrawAxisLine(g, d, a, v, mp)
                        Next
                    End If
                    If a.GridLines.Visible Then
                        For Each v In vals
                            DrawAxisLine(g, d, a, v, p)
                        Next
                    End If
                End Using
            Next
            For Each a In axes
                DrawConstantLines(g, d, a, True)
            Next
            ' Series.
            Dim oldClip = g.Clip
            g.SetClip(Rectangle.Inflate(plot, 1, 1))
            For Each s As Series In _series
                If Not s.Visible OrElse Not s.CheckedInLegend Then Continue For
                Dim v = TryCast(s.View, XYDiagramSeriesViewBase)
                If v Is Nothing Then Continue For
                DrawSeries(g, d, s, v)
            Next
            g.Clip = oldClip
            For Each a In axes
                DrawConstantLines(g, d, a, False)
            Next
            ' Axes, tick marks, labels and titles.
            For Each kv In _axisRects
                DrawAxis(g, d, kv.Key, kv.Value)
            Next
            If pane.BorderVisible Then g.DrawRectangle(Pens.Gray, plot)
        End Sub

        Private Shared Function MinorValues(a As Axis2D, vals As List(Of Double)) As List(Of Double)
            Dim result As New List(Of Double)
            If vals.Count < 2 OrElse a.MinorCount <= 0 Then Return result
            Dim all = New List(Of Double)(vals)
            Dim stepV = vals(1) - vals(0)
            all.Insert(0, vals(0) - stepV)
            all.Add(vals(vals.Count - 1) + stepV)
            Dim lim = a.ShownLimits()
            For i = 0 To all.Count - 2
                For k = 1 To a.MinorCount
                    Dim v = all(i) + (all(i + 1) - all(i)) * k / (a.MinorCount + 1)
                    If v >= lim.Min AndAlso v <= lim.Max Then result.Add(v)
                Next
            Next
            Return result
        End Function

        Private Sub DrawAxisLine(g As Graphics, d As XYDiagram2D, a As Axis2D, v As Double, p As Pen)
            Dim f = a.Fraction(v)
            If Double.IsNaN(f) OrElse f < -0.0001 OrElse f > 1.0001 Then Return
            If a.IsVertical Then
                Dim y = CSng(_plot.Bottom - f * _plot.Height)
                g.DrawLine(p, _plot.Left, y, _plot.Right, y)
            Else
                Dim x = CSng(_plot.Left + f * _plot.Width)
                g.DrawLine(p, x, _plot.Top, x, _plot.Bottom)
            End If
        End Sub

        Private Sub DrawConstantLines(g As Graphics, d As XYDiagram2D, a As Axis2D, behind As Boolean)
            For Each cl As ConstantLine In a.ConstantLines
                If Not cl.Visible OrElse cl.ShowBehind <> behind Then Continue For
                Using p = cl.LineStyle.CreatePen(If(cl.Color.IsEmpty, Color.DarkRed, cl.Color))
                    DrawAxisLine(g, d, a, Range.ToDouble(cl.AxisValue), p)
                End Using
            Next
        End Sub

        Private Sub DrawSeries(g As Graphics, d As XYDiagram2D, s As Series, v As XYDiagramSeriesViewBase)
            Dim ax = If(v.AxisX, d.PrimaryAxisX), ay = If(v.AxisY, d.PrimaryAxisY)
            Dim color = SeriesColor(s)
            Dim runs As New List(Of List(Of PointF))
            Dim current As New List(Of PointF)
            Dim all As New List(Of KeyValuePair(Of SeriesPoint, PointF))
            For Each p As SeriesPoint In s.Points
                Dim arg = p.NumericalArgument, val = p.FirstValue
                If p.IsEmpty OrElse Double.IsNaN(arg) OrElse Double.IsNaN(val) OrElse Double.IsInfinity(val) Then
                    If current.Count > 0 Then runs.Add(current) : current = New List(Of PointF)
                    Continue For
                End If
                Dim pt = d.PointOf(ax, ay, arg, val)
                pt = New PointF(Math.Max(-100000.0F, Math.Min(100000.0F, pt.X)), Math.Max(-100000.0F, Math.Min(100000.0F, pt.Y)))
                current.Add(pt)
                all.Add(New KeyValuePair(Of SeriesPoint, PointF)(p, pt))
            Next
            If current.Count > 0 Then runs.Add(current)
            Dim ls = v.LineStyleOrNothing
            If v.DrawsLine AndAlso ls IsNot Nothing Then
                Using pen = ls.CreatePen(color)
                    For Each run In runs
                        If run.Count >= 2 Then g.DrawLines(pen, run.ToArray())
                    Next
                End Using
            End If
            Dim m = v.PointMarker
            If m IsNot Nothing Then
                For Each kv In all
                    m.Draw(g, kv.Value, m.Size, color)
                Next
            End If
            If s.LabelsVisibility = DefaultBoolean.True Then
                For Each kv In all
                    Dim e As New CustomDrawSeriesPointEventArgs(s, kv.Key, color, kv.Key.FirstValue.ToString("G6"))
                    RaiseEvent CustomDrawSeriesPoint(Me, e)
                    If String.IsNullOrEmpty(e.LabelText) Then Continue For
                    Dim lbl = s.Label
                    Dim sz = g.MeasureString(e.LabelText, lbl.Font)
                    Dim r As New RectangleF(kv.Value.X - sz.Width / 2, kv.Value.Y - sz.Height - 6, sz.Width, sz.Height)
                    If Not lbl.BackColor.IsEmpty Then
                        Using b As New SolidBrush(lbl.BackColor)
                            g.FillRectangle(b, r)
                        End Using
                    End If
                    DrawText(g, e.LabelText, lbl.Font, If(lbl.TextColor.IsEmpty, color, lbl.TextColor), r, StringAlignment.Center)
                Next
            End If
        End Sub

        Private Sub DrawAxis(g As Graphics, d As XYDiagram2D, a As Axis2D, strip As Rectangle)
            Dim axisColor = If(a.Color.IsEmpty, Color.Gray, a.Color)
            Dim vals = a.MajorValues()
            Dim tickLen = a.Tickmarks.Length
            Using p As New Pen(axisColor, Math.Max(1, a.Thickness)), tb As New SolidBrush(If(a.Label.TextColor.IsEmpty, Color.FromArgb(64, 64, 64), a.Label.TextColor))
                ' The axis line sits on the plot edge next to the strip.
                Dim edge As Single
                If a.IsVertical Then
                    edge = If(a.IsSecondary, strip.Left, strip.Right)
                    g.DrawLine(p, edge, _plot.Top, edge, _plot.Bottom)
                Else
                    edge = If(a.IsSecondary, strip.Bottom, strip.Top)
                    g.DrawLine(p, _plot.Left, edge, _plot.Right, edge)
                End If
                Dim outward = If(a.IsSecondary, If(a.IsVertical, 1, -1), If(a.IsVertical, -1, 1))
                If a.Tickmarks.Visible AndAlso a.Tickmarks.MinorVisible Then
                    For Each v In MinorValues(a, vals)
                        DrawTick(g, p, a, v, edge, outward, a.Tickmarks.MinorLength, a.Tickmarks.CrossAxis)
                    Next
                End If
                Dim labelOffset = If(a.Tickmarks.Visible, tickLen, 0) + 2
                For Each v In vals
                    Dim f = a.Fraction(v)
                    If Double.IsNaN(f) OrElse f < -0.0001 OrElse f > 1.0001 Then Continue For
                    If a.Tickmarks.Visible Then DrawTick(g, p, a, v, edge, outward, tickLen, a.Tickmarks.CrossAxis)
                    If Not a.Label.Visible Then Continue For
                    Dim item As New AxisLabelItem(a, v, a.Label.Format(v))
                    RaiseEvent CustomDrawAxisLabel(Me, New CustomDrawAxisLabelEventArgs(item))
                    If String.IsNullOrEmpty(item.Text) Then Continue For
                    Dim font = If(item.Font, a.Label.Font)
                    Dim sz = g.MeasureString(item.Text, font)
                    Dim pos As PointF
                    If a.IsVertical Then
                        Dim y = CSng(_plot.Bottom - f * _plot.Height)
                        pos = If(outward < 0, New PointF(edge - labelOffset - sz.Width, y - sz.Height / 2), New PointF(edge + labelOffset, y - sz.Height / 2))
                    Else
                        Dim x = CSng(_plot.Left + f * _plot.Width)
                        pos = If(outward > 0, New PointF(x - sz.Width / 2, edge + labelOffset), New PointF(x - sz.Width / 2, edge - labelOffset - sz.Height))
                    End If
                    If item.TextColor.IsEmpty Then
                        g.DrawString(item.Text, font, tb, pos)
                    Else
                        Using b2 As New SolidBrush(item.TextColor)
                            g.DrawString(item.Text, font, b2, pos)
                        End Using
                    End If
                Next
            End Using
            If a.Title.IsShown Then
                Dim tc = If(a.Title.TextColor.IsEmpty, Color.FromArgb(64, 64, 64), a.Title.TextColor)
                Dim th = g.MeasureString(a.Title.Text, a.Title.Font).Height
                If a.IsVertical Then
                    Dim state = g.Save()
                    Dim cx = If(a.IsSecondary, strip.Right - th / 2, strip.Left + th / 2)
                    g.TranslateTransform(cx, strip.Top + strip.Height / 2.0F)
                    g.RotateTransform(If(a.IsSecondary, 90, -90))
                    DrawText(g, a.Title.Text, a.Title.Font, tc, New RectangleF(-strip.Height / 2.0F, -th / 2, strip.Height, th), a.Title.Alignment)
                    g.Restore(state)
                Else
                    Dim ty = If(a.IsSecondary, strip.Top, strip.Bottom - th)
                    DrawText(g, a.Title.Text, a.Title.Font, tc, New RectangleF(strip.Left, ty, strip.Width, th), a.Title.Alignment)
                End If
            End If
        End Sub

        Private Sub DrawTick(g As Graphics, p As Pen, a As Axis2D, v As Double, edge As Single, outward As Integer, len As Integer, cross As Boolean)
            Dim f = a.Fraction(v)
            If Double.IsNaN(f) OrElse f < -0.0001 OrElse f > 1.0001 Then Return
            Dim back = If(cross, len, 0)
            If a.IsVertical Then
                Dim y = CSng(_plot.Bottom - f * _plot.Height)
                g.DrawLine(p, edge - outward * back, y, edge + outward * len, y)
            Else
                Dim x = CSng(_plot.Left + f * _plot.Width)
                g.DrawLine(p, x, edge - outward * back, x, edge + outward * len)
            End If
        End Sub

        Private Sub DrawLegend(g As Graphics)
            Using b As New SolidBrush(If(_legend.BackColor.IsEmpty, Color.FromArgb(230, Color.White), _legend.BackColor))
                g.FillRectangle(b, _legendRect)
            End Using
            If _legend.Border.Visibility <> DefaultBoolean.False Then
                Using p As New Pen(If(_legend.Border.Color.IsEmpty, Color.DarkGray, _legend.Border.Color))
                    g.DrawRectangle(p, _legendRect)
                End Using
            End If
            Dim oldClip = g.Clip
            g.SetClip(_legendRect)
            For Each kv In _legendItems
                Dim s = kv.Key, r = kv.Value
                Dim color = SeriesColor(s)
                Dim e As New CustomDrawSeriesEventArgs(s, color)
                RaiseEvent CustomDrawSeries(Me, e)
                Dim x = r.Left
                If _legend.UseCheckBoxes Then
                    System.Windows.Forms.ControlPaint.DrawCheckBox(g, x, r.Top + (r.Height - 12) \ 2, 12, 12, If(s.CheckedInLegend, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                    x += 14
                End If
                Dim mr As New Rectangle(x, r.Top + (r.Height - _legend.MarkerSize.Height) \ 2, _legend.MarkerSize.Width, _legend.MarkerSize.Height)
                If e.LegendMarkerImage IsNot Nothing Then
                    g.DrawImage(e.LegendMarkerImage, mr)
                    If e.DisposeLegendMarkerImage Then e.LegendMarkerImage.Dispose()
                Else
                    Dim mc = e.LegendDrawOptions.Color
                    Dim v = TryCast(s.View, XYDiagramSeriesViewBase)
                    Dim ls = If(v Is Nothing, Nothing, v.LineStyleOrNothing)
                    If ls IsNot Nothing AndAlso v.DrawsLine Then
                        Using p = ls.CreatePen(mc)
                            g.DrawLine(p, mr.Left, mr.Top + mr.Height \ 2, mr.Right, mr.Top + mr.Height \ 2)
                        End Using
                        If v.PointMarker IsNot Nothing Then v.PointMarker.Draw(g, New PointF(mr.Left + mr.Width / 2.0F, mr.Top + mr.Height / 2.0F), Math.Min(mr.Height, 8), mc)
                    ElseIf v IsNot Nothing AndAlso v.PointMarker IsNot Nothing Then
                        v.PointMarker.Draw(g, New PointF(mr.Left + mr.Width / 2.0F, mr.Top + mr.Height / 2.0F), Math.Min(mr.Height, 8), mc)
                    Else
                        Using bb As New SolidBrush(mc)
                            g.FillRectangle(bb, mr)
                        End Using
                    End If
                End If
                Dim tc = If(Not e.LegendTextColor.IsEmpty, e.LegendTextColor, If(_legend.TextColor.IsEmpty, Color.Black, _legend.TextColor))
                If Not s.Visible OrElse Not s.CheckedInLegend Then tc = Color.Gray
                DrawText(g, e.LegendText, If(e.LegendFont, _legend.Font), tc, New RectangleF(mr.Right + 4, r.Top, r.Right - mr.Right - 4, r.Height), StringAlignment.Near)
            Next
            g.Clip = oldClip
        End Sub

        ''' <summary>All annotations, each once: the chart's, the repository's and the points'.</summary>
        Private Function AllAnnotations() As List(Of Annotation)
            Dim result As New List(Of Annotation)
            For Each a As Annotation In _annotations.Concat(_repository)
                If Not result.Contains(a) Then result.Add(a)
            Next
            For Each s As Series In _series
                For Each p As SeriesPoint In s.Points
                    If Not p.HasAnnotations Then Continue For
                    For Each a As Annotation In p.Annotations
                        If Not result.Contains(a) Then result.Add(a)
                    Next
                Next
            Next
            Return result
        End Function

        ''' <summary>Removes every annotation from the chart and its points.</summary>
        Friend Sub ClearAllAnnotations()
            _annotations.Clear()
            For Each s As Series In _series
                For Each p As SeriesPoint In s.Points
                    If p.HasAnnotations Then p.Annotations.Clear()
                Next
            Next
        End Sub

        ''' <summary>Takes an annotation out of the repository and the points.</summary>
        Friend Sub RemoveAnnotation(a As Annotation)
            _repository.Remove(a)
            For Each s As Series In _series
                For Each p As SeriesPoint In s.Points
                    If p.HasAnnotations Then p.Annotations.Remove(a)
                Next
            Next
            _selected.Remove(a)
        End Sub

        Private Function AnchorOf(a As Annotation, d As XYDiagram2D) As PointF?
            Select Case True
                Case TypeOf a.AnchorPoint Is ChartAnchorPoint
                    Dim c = CType(a.AnchorPoint, ChartAnchorPoint)
                    Return New PointF(c.X, c.Y)
                Case TypeOf a.AnchorPoint Is PaneAnchorPoint AndAlso d IsNot Nothing
                    Dim pa = CType(a.AnchorPoint, PaneAnchorPoint)
                    Return d.PointOf(If(pa.AxisXCoordinate.Axis, d.PrimaryAxisX), If(pa.AxisYCoordinate.Axis, d.PrimaryAxisY),
                                     Range.ToDouble(pa.AxisXCoordinate.AxisValue), Range.ToDouble(pa.AxisYCoordinate.AxisValue))
                Case TypeOf a.AnchorPoint Is SeriesPointAnchorPoint AndAlso d IsNot Nothing
                    Dim sp = CType(a.AnchorPoint, SeriesPointAnchorPoint).SeriesPoint
                    If sp Is Nothing Then Return Nothing
                    Dim v = If(sp.Series Is Nothing, Nothing, TryCast(sp.Series.View, XYDiagramSeriesViewBase))
                    Dim ax = If(v Is Nothing, d.PrimaryAxisX, If(v.AxisX, d.PrimaryAxisX))
                    Dim ay = If(v Is Nothing, d.PrimaryAxisY, If(v.AxisY, d.PrimaryAxisY))
                    Return d.PointOf(ax, ay, sp.NumericalArgument, sp.FirstValue)
            End Select
            Return Nothing
        End Function

        Private Sub DrawAnnotations(g As Graphics, d As XYDiagram2D)
            For Each a In AllAnnotations()
                If Not a.Visible Then Continue For
                Dim anchor = AnchorOf(a, d)
                If Not anchor.HasValue OrElse Single.IsNaN(anchor.Value.X) OrElse Single.IsNaN(anchor.Value.Y) Then Continue For
                Dim sz As SizeF
                If a.AutoSize Then
                    Dim c = a.MeasureContent(g)
                    sz = New SizeF(c.Width + a.Padding.Left + a.Padding.Right + 2, c.Height + a.Padding.Top + a.Padding.Bottom + 2)
                Else
                    sz = New SizeF(a.Width, a.Height)
                End If
                Dim center As PointF = anchor.Value
                Dim rp = TryCast(a.ShapePosition, RelativePosition)
                If rp IsNot Nothing Then
                    Dim rad = rp.Angle * Math.PI / 180
                    Dim reach = rp.ConnectorLength + Math.Abs(Math.Cos(rad)) * sz.Width / 2 + Math.Abs(Math.Sin(rad)) * sz.Height / 2
                    center = New PointF(CSng(anchor.Value.X + Math.Cos(rad) * reach), CSng(anchor.Value.Y - Math.Sin(rad) * reach))
                Else
                    center = New PointF(anchor.Value.X + sz.Width / 2, anchor.Value.Y + sz.Height / 2)
                End If
                Dim r As New RectangleF(center.X - sz.Width / 2, center.Y - sz.Height / 2, sz.Width, sz.Height)
                a.LastBounds = r
                Dim borderColor = If(a.Border.Color.IsEmpty, Color.Black, a.Border.Color)
                If a.ConnectorStyle <> AnnotationConnectorStyle.None AndAlso rp IsNot Nothing Then
                    Using p As New Pen(borderColor)
                        g.DrawLine(p, anchor.Value, center)
                    End Using
                End If
                Using path = ShapePath(a.ShapeKind, r), b As New SolidBrush(If(a.BackColor.IsEmpty, Color.White, a.BackColor))
                    g.FillPath(b, path)
                    If a.Border.Visibility <> DefaultBoolean.False Then
                        Using p As New Pen(borderColor, Math.Max(1, a.Border.Thickness))
                            g.DrawPath(p, path)
                        End Using
                    End If
                End Using
                a.DrawContent(g, New RectangleF(r.Left + a.Padding.Left, r.Top + a.Padding.Top, r.Width - a.Padding.Left - a.Padding.Right, r.Height - a.Padding.Top - a.Padding.Bottom))
                If _selected.Contains(a) Then
                    Using p As New Pen(Color.DodgerBlue) With {.DashStyle = Drawing2D.DashStyle.Dash}
                        g.DrawRectangle(p, r.X - 2, r.Y - 2, r.Width + 4, r.Height + 4)
                    End Using
                End If
            Next
        End Sub

        Private Shared Function ShapePath(kind As ShapeKind, r As RectangleF) As GraphicsPath
            Dim path As New GraphicsPath()
            Select Case kind
                Case ShapeKind.Ellipse
                    path.AddEllipse(r)
                Case ShapeKind.RoundedRectangle
                    Dim rad = Math.Min(8.0F, Math.Min(r.Width, r.Height) / 2)
                    If rad <= 0 Then path.AddRectangle(r) : Return path
                    path.AddArc(r.Left, r.Top, 2 * rad, 2 * rad, 180, 90)
                    path.AddArc(r.Right - 2 * rad, r.Top, 2 * rad, 2 * rad, 270, 90)
                    path.AddArc(r.Right - 2 * rad, r.Bottom - 2 * rad, 2 * rad, 2 * rad, 0, 90)
                    path.AddArc(r.Left, r.Bottom - 2 * rad, 2 * rad, 2 * rad, 90, 90)
                    path.CloseFigure()
                Case Else
                    path.AddRectangle(r)
            End Select
            Return path
        End Function

        ''' <summary>The point nearest to p of each visible series (only the nearest series in ShowForNearestSeries mode).</summary>
        Private Function CrosshairPoints(d As XYDiagram2D, p As Point) As List(Of KeyValuePair(Of Series, SeriesPoint))
            Dim result As New List(Of KeyValuePair(Of Series, SeriesPoint))
            Dim best As KeyValuePair(Of Series, SeriesPoint)? = Nothing
            Dim bestDist = Double.MaxValue
            For Each s As Series In _series
                If Not s.Visible OrElse Not s.CheckedInLegend OrElse s.CrosshairEnabled = DefaultBoolean.False Then Continue For
                Dim v = TryCast(s.View, XYDiagramSeriesViewBase)
                If v Is Nothing Then Continue For
                Dim ax = If(v.AxisX, d.PrimaryAxisX), ay = If(v.AxisY, d.PrimaryAxisY)
                Dim near As SeriesPoint = Nothing
                Dim nearDx = Double.MaxValue, nearDist = Double.MaxValue
                For Each sp As SeriesPoint In s.Points
                    If sp.IsEmpty OrElse Double.IsNaN(sp.FirstValue) Then Continue For
                    Dim pt = d.PointOf(ax, ay, sp.NumericalArgument, sp.FirstValue)
                    Dim dx = Math.Abs(pt.X - p.X)
                    Dim dist = Math.Sqrt((pt.X - p.X) ^ 2 + (pt.Y - p.Y) ^ 2)
                    If dx < nearDx OrElse (dx = nearDx AndAlso dist < nearDist) Then near = sp : nearDx = dx : nearDist = dist
                Next
                If near Is Nothing Then Continue For
                result.Add(New KeyValuePair(Of Series, SeriesPoint)(s, near))
                If nearDist < bestDist Then bestDist = nearDist : best = New KeyValuePair(Of Series, SeriesPoint)(s, near)
            Next
            If _crosshairOptions.CrosshairLabelMode = CrosshairLabelMode.ShowForNearestSeries Then
                result.Clear()
                If best.HasValue Then result.Add(best.Value)
            End If
            Return result
        End Function

        Private Sub DrawCrosshair(g As Graphics, d As XYDiagram2D, p As Point)
            Dim pts = CrosshairPoints(d, p)
            If pts.Count = 0 Then Return
            Dim first = pts(0)
            Dim group As New CrosshairElementGroup(first.Value.Argument)
            For Each kv In pts
                Dim v = CType(kv.Key.View, XYDiagramSeriesViewBase)
                Dim ax = If(v.AxisX, d.PrimaryAxisX), ay = If(v.AxisY, d.PrimaryAxisY)
                ' A handler gets the readout as "X title|argument|Y title|value" to lay out itself;
                ' without one the label reads "series: value".
                Dim text As String
                ' Unlike DevExpress, whose label text follows the series' crosshair label pattern,
                ' this stub builds the pipe-joined readout whenever any handler is attached.
                If CustomDrawCrosshairEvent IsNot Nothing Then
                    text = ax.Title.Text & "|" & kv.Value.NumericalArgument.ToString() & "|" & ay.Title.Text & "|" & kv.Value.FirstValue.ToString()
                Else
                    text = kv.Key.DisplayText & ": " & kv.Value.FirstValue.ToString("G6")
                End If
                group.CrosshairElements.Add(New CrosshairElement(kv.Key, kv.Value, text, SeriesColor(kv.Key)))
            Next
            Dim groups As New List(Of CrosshairElementGroup) From {group}
            RaiseEvent CustomDrawCrosshair(Me, New CustomDrawCrosshairEventArgs(groups))
            Dim v0 = CType(first.Key.View, XYDiagramSeriesViewBase)
            Dim at = d.PointOf(If(v0.AxisX, d.PrimaryAxisX), If(v0.AxisY, d.PrimaryAxisY), first.Value.NumericalArgument, first.Value.FirstValue)
            Using pen As New Pen(If(_crosshairOptions.ArgumentLineColor.IsEmpty, Color.FromArgb(222, 57, 205), _crosshairOptions.ArgumentLineColor))
                If _crosshairOptions.ShowArgumentLine Then g.DrawLine(pen, at.X, _plot.Top, at.X, _plot.Bottom)
                If _crosshairOptions.ShowValueLine Then g.DrawLine(pen, _plot.Left, at.Y, _plot.Right, at.Y)
            End Using
            If Not _crosshairOptions.ShowCrosshairLabels Then Return
            Dim lines As New List(Of Tuple(Of String, Font, Color, Boolean, Color))
            For Each grp In groups
                If grp.HeaderElement.Visible AndAlso grp.HeaderElement.Text <> "" Then
                    lines.Add(Tuple.Create(grp.HeaderElement.Text, If(grp.HeaderElement.Font, Font), Color.Black, False, Color.Empty))
                End If
                For Each el In grp.CrosshairElements
                    If Not el.Visible OrElse Not el.LabelElement.Visible Then Continue For
                    lines.Add(Tuple.Create(el.LabelElement.Text, If(el.LabelElement.Font, Font), If(el.LabelElement.TextColor.IsEmpty, Color.Black, el.LabelElement.TextColor), el.LabelElement.MarkerVisible, el.LabelElement.MarkerColor))
                Next
            Next
            If lines.Count = 0 Then Return
            Dim sizes = lines.Select(Function(l) g.MeasureString(l.Item1, l.Item2)).ToList()
            Dim w = sizes.Max(Function(z) z.Width) + 22, h = sizes.Sum(Function(z) z.Height) + 8
            Dim box As New RectangleF(at.X + 10, at.Y - h - 10, w, h)
            If box.Right > ClientSize.Width Then box.X = at.X - w - 10
            If box.Top < 0 Then box.Y = at.Y + 10
            g.FillRectangle(Brushes.White, box)
            g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height)
            Dim y = box.Top + 4
            For i = 0 To lines.Count - 1
                Dim l = lines(i)
                If l.Item4 Then
                    Using b As New SolidBrush(l.Item5)
                        g.FillRectangle(b, box.Left + 4, y + sizes(i).Height / 2 - 4, 8, 8)
                    End Using
                End If
                Using b As New SolidBrush(l.Item3)
                    g.DrawString(l.Item1, l.Item2, b, box.Left + 16, y)
                End Using
                y += sizes(i).Height
            Next
        End Sub
#End Region

#Region "Hit testing and mouse"
        ''' <summary>What lies under a point of the control.</summary>
        Public Function CalcHitInfo(p As Point) As ChartHitInfo
            EnsureLayout()
            For Each a In AllAnnotations().AsEnumerable().Reverse()
                If a.Visible AndAlso a.LastBounds.Contains(p) Then Return New ChartHitInfo(p, ChartHitTest.Annotation, a)
            Next
            For Each kv In _legendItems
                If kv.Value.Contains(p) Then Return New ChartHitInfo(p, ChartHitTest.Legend, _legend) With {.Series = kv.Key}
            Next
            If _legendRect.Contains(p) AndAlso _legendItems.Count > 0 Then Return New ChartHitInfo(p, ChartHitTest.Legend, _legend)
            For Each kv In _titleRects
                If kv.Value.Contains(p) Then Return New ChartHitInfo(p, ChartHitTest.ChartTitle, kv.Key)
            Next
            For Each kv In _axisRects
                If Not kv.Value.Contains(p) Then Continue For
                Dim a = kv.Key, r = kv.Value
                If a.Title.IsShown Then
                    Dim th = CInt(Math.Ceiling(a.Title.Font.GetHeight())) + 2
                    Dim band As Rectangle
                    If a.IsVertical Then
                        band = If(a.IsSecondary, New Rectangle(r.Right - th, r.Top, th, r.Height), New Rectangle(r.Left, r.Top, th, r.Height))
                    Else
                        band = If(a.IsSecondary, New Rectangle(r.Left, r.Top, r.Width, th), New Rectangle(r.Left, r.Bottom - th, r.Width, th))
                    End If
                    If band.Contains(p) Then Return New ChartHitInfo(p, ChartHitTest.AxisTitle, a.Title)
                End If
                Return New ChartHitInfo(p, ChartHitTest.Axis, a)
            Next
            Dim d = XYDiagramOrNothing()
            If d IsNot Nothing AndAlso _plot.Contains(p) Then
                For Each s As Series In _series.Reverse()
                    If Not s.Visible OrElse Not s.CheckedInLegend Then Continue For
                    Dim v = TryCast(s.View, XYDiagramSeriesViewBase)
                    If v Is Nothing Then Continue For
                    Dim ax = If(v.AxisX, d.PrimaryAxisX), ay = If(v.AxisY, d.PrimaryAxisY)
                    Dim prev As PointF? = Nothing
                    For Each sp As SeriesPoint In s.Points
                        If sp.IsEmpty OrElse Double.IsNaN(sp.FirstValue) Then prev = Nothing : Continue For
                        Dim pt = d.PointOf(ax, ay, sp.NumericalArgument, sp.FirstValue)
                        If Math.Abs(pt.X - p.X) <= 4 AndAlso Math.Abs(pt.Y - p.Y) <= 4 Then
                            Return New ChartHitInfo(p, ChartHitTest.Series, s) With {.Series = s, .SeriesPoint = sp}
                        End If
                        If v.DrawsLine AndAlso prev.HasValue AndAlso DistanceToSegment(p, prev.Value, pt) <= 3 Then
                            Return New ChartHitInfo(p, ChartHitTest.Series, s) With {.Series = s}
                        End If
                        prev = pt
                    Next
                Next
                Return New ChartHitInfo(p, ChartHitTest.Diagram, d)
            End If
            If ClientRectangle.Contains(p) Then Return New ChartHitInfo(p, ChartHitTest.Chart, Me)
            Return New ChartHitInfo(p, ChartHitTest.None, Nothing)
        End Function

        ''' <summary>
        ''' The useCache argument is ignored, and the hit is always worked out afresh through the
        ''' Point overload; DevExpress uses it to choose whether cached hit information may serve
        ''' the test.
        ''' </summary>
        Public Function CalcHitInfo(p As Point, useCache As Boolean) As ChartHitInfo
            Return CalcHitInfo(p)
        End Function

        Public Function CalcHitInfo(x As Integer, y As Integer) As ChartHitInfo
            Return CalcHitInfo(New Point(x, y))
        End Function

        Private Shared Function DistanceToSegment(p As Point, a As PointF, b As PointF) As Double
            Dim dx = b.X - a.X, dy = b.Y - a.Y
            Dim len2 = dx * dx + dy * dy
            If len2 = 0 Then Return Math.Sqrt((p.X - a.X) ^ 2 + (p.Y - a.Y) ^ 2)
            Dim t = Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2))
            Return Math.Sqrt((p.X - a.X - t * dx) ^ 2 + (p.Y - a.Y - t * dy) ^ 2)
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            Dim d = XYDiagramOrNothing()
            If _dragAnnotation IsNot Nothing AndAlso _dragFrom.HasValue AndAlso e.Button = MouseButtons.Left Then
                MoveAnnotation(_dragAnnotation, e.X - _dragFrom.Value.X, e.Y - _dragFrom.Value.Y)
                _dragFrom = e.Location
            ElseIf _dragFrom.HasValue AndAlso d IsNot Nothing AndAlso e.Button = MouseButtons.Left Then
                ScrollBy(d, e.X - _dragFrom.Value.X, e.Y - _dragFrom.Value.Y)
                _dragFrom = e.Location
            End If
            If d IsNot Nothing AndAlso _crosshairEnabled <> DefaultBoolean.False Then
                Dim before = _crosshairAt
                _crosshairAt = If(_plot.Contains(e.Location), e.Location, CType(Nothing, Point?))
                If before.HasValue OrElse _crosshairAt.HasValue Then MyBase.Invalidate()
            End If
            ' Hot tracking reports the element under the mouse at each move, so handlers can follow
            ' the point within a large element such as the diagram.
            If RuntimeHitTesting AndAlso ObjectHotTrackedEvent IsNot Nothing Then
                Dim hit = CalcHitInfo(e.Location)
                RaiseEvent ObjectHotTracked(Me, New HotTrackEventArgs(hit.HitObject, hit))
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            If _crosshairAt.HasValue Then _crosshairAt = Nothing : MyBase.Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then
                Dim hit = CalcHitInfo(e.Location)
                If hit.HitTest = ChartHitTest.Legend AndAlso hit.Series IsNot Nothing AndAlso _legend.UseCheckBoxes Then
                    hit.Series.CheckedInLegend = Not hit.Series.CheckedInLegend
                End If
                Dim args As New HotTrackEventArgs(hit.HitObject, hit)
                RaiseEvent ObjectSelected(Me, args)
                If Not args.Cancel Then
                    _selected.Clear()
                    If hit.HitObject IsNot Nothing AndAlso hit.HitObject IsNot Me Then _selected.Add(hit.HitObject)
                    MyBase.Invalidate()
                End If
                Dim d = XYDiagramOrNothing()
                If d IsNot Nothing AndAlso (d.EnableAxisXScrolling OrElse d.EnableAxisYScrolling) AndAlso hit.HitTest = ChartHitTest.Diagram Then _dragFrom = e.Location
                If hit.HitTest = ChartHitTest.Annotation AndAlso hit.Annotation.RuntimeMoving Then
                    _dragAnnotation = hit.Annotation
                    _dragFrom = e.Location
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _dragFrom = Nothing
            _dragAnnotation = Nothing
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>Moves an annotation's box by dx, dy pixels: a relative position gets the new angle and connector length.</summary>
        Private Sub MoveAnnotation(a As Annotation, dx As Integer, dy As Integer)
            Dim r = a.LastBounds
            Dim center As New PointF(r.X + r.Width / 2 + dx, r.Y + r.Height / 2 + dy)
            Dim rp = TryCast(a.ShapePosition, RelativePosition)
            Dim anchor = AnchorOf(a, XYDiagramOrNothing())
            If rp IsNot Nothing AndAlso anchor.HasValue Then
                Dim vx = center.X - anchor.Value.X, vy = anchor.Value.Y - center.Y
                Dim rad = Math.Atan2(vy, vx)
                Dim reachToEdge = Math.Abs(Math.Cos(rad)) * r.Width / 2 + Math.Abs(Math.Sin(rad)) * r.Height / 2
                rp.Angle = Math.Round(rad * 180 / Math.PI, 1)
                rp.ConnectorLength = Math.Max(0, Math.Round(Math.Sqrt(vx * vx + vy * vy) - reachToEdge))
            ElseIf TypeOf a.AnchorPoint Is ChartAnchorPoint Then
                Dim cp = CType(a.AnchorPoint, ChartAnchorPoint)
                cp.X += dx : cp.Y += dy
                MarkChanged()
            End If
        End Sub

        ''' <summary>Shifts the visual ranges of the primary axes by a drag of dx, dy pixels.</summary>
        Private Sub ScrollBy(d As XYDiagram2D, dx As Integer, dy As Integer)
            If dx <> 0 AndAlso d.EnableAxisXScrolling Then ShiftAxis(d.PrimaryAxisX, -dx / CDbl(Math.Max(1, _plot.Width)))
            If dy <> 0 AndAlso d.EnableAxisYScrolling Then ShiftAxis(d.PrimaryAxisY, dy / CDbl(Math.Max(1, _plot.Height)))
        End Sub

        Private Sub ShiftAxis(a As Axis2D, fraction As Double)
            Dim lo = a.ValueAt(fraction), hi = a.ValueAt(1 + fraction)
            Dim w = a.WholeRange.GetLimits()
            If lo < w.Min Then hi += w.Min - lo : lo = w.Min
            If hi > w.Max Then lo -= hi - w.Max : hi = w.Max
            a.VisualRange.SetMinMaxValues(Math.Max(lo, w.Min), hi)
            RaiseEvent Scroll(Me, New ChartScrollEventArgs(a))
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            Dim d = XYDiagramOrNothing()
            If d IsNot Nothing AndAlso _plot.Contains(e.Location) AndAlso (d.EnableAxisXZooming OrElse d.EnableAxisYZooming) Then
                Dim factor = If(e.Delta > 0, 0.8, 1.25)
                If d.EnableAxisXZooming Then ZoomAxis(d.PrimaryAxisX, (e.X - _plot.Left) / CDbl(Math.Max(1, _plot.Width)), factor)
                If d.EnableAxisYZooming Then ZoomAxis(d.PrimaryAxisY, (_plot.Bottom - e.Y) / CDbl(Math.Max(1, _plot.Height)), factor)
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        Private Sub ZoomAxis(a As Axis2D, at As Double, factor As Double)
            Dim v = a.ValueAt(at)
            Dim r = a.ShownLimits()
            Dim w = a.WholeRange.GetLimits()
            Dim lo = Math.Max(w.Min, v - (v - r.Min) * factor), hi = Math.Min(w.Max, v + (r.Max - v) * factor)
            If hi <= lo Then Return
            a.VisualRange.SetMinMaxValues(lo, hi)
            RaiseEvent Zoom(Me, New ChartZoomEventArgs(a, If(factor < 1, ChartZoomEventType.ZoomIn, ChartZoomEventType.ZoomOut)))
        End Sub
#End Region

#Region "Export"
        ''' <summary>Writes the chart as a picture of its current size.</summary>
        Public Sub ExportToImage(stream As IO.Stream, format As ImageFormat)
            Using bmp = RenderBitmap()
                bmp.Save(stream, format)
            End Using
        End Sub

        Public Sub ExportToImage(filePath As String, format As ImageFormat)
            Using bmp = RenderBitmap()
                bmp.Save(filePath, format)
            End Using
        End Sub

        Private Function RenderBitmap() As Bitmap
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g = Graphics.FromImage(bmp)
                Render(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
            _layoutValid = False
            Return bmp
        End Function
#End Region

    End Class

End Namespace
