' Stand-in for Northwoods GoDiagram (Northwoods.Go): the drawn shapes (GoShape, GoRectangle, GoEllipse, GoTriangle,
' GoCylinder, GoDrawing), selection handles (GoHandle), the view grid and sheet (GoGrid, GoSheet) and GoContextMenu.

Namespace Northwoods.Go

    ''' <summary>An object drawn with a pen and a brush inside its bounds.</summary>
    <Serializable()> Public MustInherit Class GoShape
        Inherits GoObject

        ''' <summary>
        ''' In this stub, assigning a pen stores a clone and raises change hint 1101. The
        ''' BrushColor, BrushForeColor, BrushMidColor and BrushStyle setters below only repaint
        ''' views. GoDiagram, by contrast, reports changes to a shape's appearance through Changed
        ''' notifications that its undo manager can record.
        ''' </summary>
        <NonSerialized()> Private mPen As Pen = New Pen(Color.Black, 1)
        <NonSerialized()> Private mBrush As Brush
        Private mBrushColor As Color = Color.Empty
        Private mBrushForeColor As Color = Color.Black
        Private mBrushMidColor As Color = Color.Empty
        Private mBrushStyle As GoBrushStyle = GoBrushStyle.None

        Public Overridable Property Pen As Pen
            Get
                Return mPen
            End Get
            Set(value As Pen)
                mPen = If(value Is Nothing, Nothing, CType(value.Clone(), Pen))
                Changed(1101, 0, Nothing, NullRect, 0, Nothing, NullRect)
            End Set
        End Property

        Public Property PenColor As Color
            Get
                Return If(mPen Is Nothing, Color.Empty, mPen.Color)
            End Get
            Set(value As Color)
                If value = Color.Empty OrElse value.A = 0 AndAlso value = Color.Empty Then
                    Pen = Nothing
                ElseIf mPen Is Nothing Then
                    Pen = New Pen(value, 1)
                Else
                    Dim p As Pen = CType(mPen.Clone(), Pen)
                    p.Color = value
                    Pen = p
                End If
            End Set
        End Property

        Public Property PenWidth As Single
            Get
                Return If(mPen Is Nothing, 0, mPen.Width)
            End Get
            Set(value As Single)
                If mPen Is Nothing Then
                    Pen = New Pen(Color.Black, value)
                Else
                    Dim p As Pen = CType(mPen.Clone(), Pen)
                    p.Width = value
                    Pen = p
                End If
            End Set
        End Property

        Public Overridable Property Brush As Brush
            Get
                Return mBrush
            End Get
            Set(value As Brush)
                mBrush = If(value Is Nothing, Nothing, CType(value.Clone(), Brush))
                If TypeOf value Is SolidBrush Then
                    mBrushColor = CType(value, SolidBrush).Color
                    mBrushStyle = GoBrushStyle.Solid
                ElseIf value Is Nothing Then
                    mBrushStyle = GoBrushStyle.None
                End If
                Changed(1102, 0, Nothing, NullRect, 0, Nothing, NullRect)
            End Set
        End Property

        Public Property BrushColor As Color
            Get
                Return mBrushColor
            End Get
            Set(value As Color)
                mBrushColor = value
                If mBrushStyle = GoBrushStyle.None OrElse mBrushStyle = GoBrushStyle.Solid Then
                    If value = Color.Empty Then
                        mBrush = Nothing
                        mBrushStyle = GoBrushStyle.None
                    Else
                        mBrush = New SolidBrush(value)
                        mBrushStyle = GoBrushStyle.Solid
                    End If
                End If
                InvalidateViews()
            End Set
        End Property

        Public Property BrushForeColor As Color
            Get
                Return mBrushForeColor
            End Get
            Set(value As Color)
                mBrushForeColor = value
                InvalidateViews()
            End Set
        End Property

        Public Property BrushMidColor As Color
            Get
                Return mBrushMidColor
            End Get
            Set(value As Color)
                mBrushMidColor = value
                InvalidateViews()
            End Set
        End Property

        Public Property BrushStyle As GoBrushStyle
            Get
                Return mBrushStyle
            End Get
            Set(value As GoBrushStyle)
                mBrushStyle = value
                If value = GoBrushStyle.Solid Then
                    mBrush = New SolidBrush(If(mBrushColor = Color.Empty, Color.Black, mBrushColor))
                ElseIf value = GoBrushStyle.None Then
                    mBrush = Nothing
                End If
                InvalidateViews()
            End Set
        End Property

        ''' <summary>The brush to fill rect with: the given brush, a gradient, or a hatch (256 + HatchStyle).</summary>
        Protected Function GetPaintBrush(rect As RectangleF) As Brush
            Select Case mBrushStyle
                Case GoBrushStyle.None
                    Return Nothing
                Case GoBrushStyle.Solid
                    Return mBrush
            End Select
            Dim style As Integer = CInt(mBrushStyle)
            Dim back As Color = If(mBrushColor = Color.Empty, Color.White, mBrushColor)
            If style >= 256 AndAlso style <= 256 + 52 Then
                Return New HatchBrush(CType(style - 256, HatchStyle), mBrushForeColor, back)
            End If
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Return New SolidBrush(back)
            Dim mode As LinearGradientMode = LinearGradientMode.Vertical
            Select Case mBrushStyle
                Case GoBrushStyle.LinearGradientHorizontal, GoBrushStyle.LinearGradientMiddleVertical : mode = LinearGradientMode.Horizontal
                Case GoBrushStyle.LinearGradientForwardDiagonal : mode = LinearGradientMode.ForwardDiagonal
                Case GoBrushStyle.LinearGradientBackwardDiagonal : mode = LinearGradientMode.BackwardDiagonal
            End Select
            Dim b As New LinearGradientBrush(rect, mBrushForeColor, back, mode)
            If mBrushStyle = GoBrushStyle.LinearGradientMiddleHorizontal OrElse mBrushStyle = GoBrushStyle.LinearGradientMiddleVertical Then
                Dim mid As Color = If(mBrushMidColor = Color.Empty, back, mBrushMidColor)
                Dim cb As New ColorBlend(3)
                cb.Colors = New Color() {mBrushForeColor, mid, mBrushForeColor}
                cb.Positions = New Single() {0, 0.5F, 1}
                b.InterpolationColors = cb
            End If
            Return b
        End Function

        Protected Sub PaintPath(g As Graphics, view As GoView, path As GraphicsPath)
            If Shadowed Then
                Using m As New Matrix()
                    Dim off As SizeF = If(view Is Nothing, New SizeF(5, 5), view.ShadowOffset)
                    m.Translate(off.Width, off.Height)
                    Using sp As GraphicsPath = CType(path.Clone(), GraphicsPath)
                        sp.Transform(m)
                        Using sb As New SolidBrush(If(view Is Nothing, Color.FromArgb(80, Color.Gray), view.ShadowColor))
                            g.FillPath(sb, sp)
                        End Using
                    End Using
                End Using
            End If
            Dim br As Brush = GetPaintBrush(path.GetBounds())
            If br IsNot Nothing Then g.FillPath(br, path)
            If mPen IsNot Nothing Then g.DrawPath(mPen, path)
        End Sub

        Public Overrides Function ExpandPaintBounds(rect As RectangleF, view As GoView) As RectangleF
            Dim w As Single = If(mPen Is Nothing, 0, mPen.Width / 2 + 1)
            If Shadowed Then rect.Width += 5 : rect.Height += 5
            rect.Inflate(w, w)
            Return rect
        End Function

        Public Shared Sub DrawEllipse(g As Graphics, view As GoView, pen As Pen, brush As Brush, x As Single, y As Single, width As Single, height As Single)
            If brush IsNot Nothing Then g.FillEllipse(brush, x, y, width, height)
            If pen IsNot Nothing Then g.DrawEllipse(pen, x, y, width, height)
        End Sub

        Public Shared Sub DrawRectangle(g As Graphics, view As GoView, pen As Pen, brush As Brush, x As Single, y As Single, width As Single, height As Single)
            If brush IsNot Nothing Then g.FillRectangle(brush, x, y, width, height)
            If pen IsNot Nothing Then g.DrawRectangle(pen, x, y, width, height)
        End Sub

        Public Shared Sub DrawLine(g As Graphics, view As GoView, pen As Pen, x1 As Single, y1 As Single, x2 As Single, y2 As Single)
            If pen IsNot Nothing Then g.DrawLine(pen, x1, y1, x2, y2)
        End Sub

        Public Shared Sub DrawPolygon(g As Graphics, view As GoView, pen As Pen, brush As Brush, points As PointF())
            If points Is Nothing OrElse points.Length < 2 Then Return
            If brush IsNot Nothing Then g.FillPolygon(brush, points)
            If pen IsNot Nothing Then g.DrawPolygon(pen, points)
        End Sub

        Public Shared Sub DrawPath(g As Graphics, view As GoView, pen As Pen, brush As Brush, path As GraphicsPath)
            If brush IsNot Nothing Then g.FillPath(brush, path)
            If pen IsNot Nothing Then g.DrawPath(pen, path)
        End Sub

        Protected Friend Overrides Sub CopyChildren(source As GoObject)
            Dim s As GoShape = CType(source, GoShape)
            If s.mPen IsNot Nothing Then mPen = CType(s.mPen.Clone(), Pen)
            If s.mBrush IsNot Nothing Then mBrush = CType(s.mBrush.Clone(), Brush)
        End Sub
    End Class

    <Serializable()> Public Class GoRectangle
        Inherits GoShape
        Public Sub New()
        End Sub
        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Dim r As RectangleF = Bounds
            Using p As New GraphicsPath()
                p.AddRectangle(r)
                PaintPath(g, view, p)
            End Using
        End Sub
    End Class

    <Serializable()> Public Class GoEllipse
        Inherits GoShape
        Public Sub New()
        End Sub
        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Using p As New GraphicsPath()
                p.AddEllipse(Bounds)
                PaintPath(g, view, p)
            End Using
        End Sub
        Public Overrides Function ContainsPoint(p As PointF) As Boolean
            Dim r As RectangleF = Bounds
            If r.Width <= 0 OrElse r.Height <= 0 Then Return MyBase.ContainsPoint(p)
            Dim dx As Double = (p.X - (r.X + r.Width / 2)) / (r.Width / 2)
            Dim dy As Double = (p.Y - (r.Y + r.Height / 2)) / (r.Height / 2)
            Return dx * dx + dy * dy <= 1.0
        End Function
    End Class

    ''' <summary>A triangle pointing up inside its bounds.</summary>
    <Serializable()> Public Class GoTriangle
        Inherits GoShape
        Public Sub New()
        End Sub
        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Dim r As RectangleF = Bounds
            Using p As New GraphicsPath()
                p.AddPolygon(New PointF() {New PointF(r.X + r.Width / 2, r.Y), New PointF(r.Right, r.Bottom), New PointF(r.X, r.Bottom)})
                PaintPath(g, view, p)
            End Using
        End Sub
    End Class

    ''' <summary>A cylinder seen from the side: a body with an elliptical end, lying along Orientation.</summary>
    <Serializable()> Public Class GoCylinder
        Inherits GoShape
        Public Sub New()
        End Sub
        Public Property MinorRadius As Single = 10
        Public Property Orientation As Orientation = Orientation.Vertical

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Dim r As RectangleF = Bounds
            Dim rad As Single = Math.Max(0, Math.Min(MinorRadius, If(Orientation = Orientation.Vertical, r.Height, r.Width) / 2))
            Using p As New GraphicsPath()
                If Orientation = Orientation.Vertical Then
                    p.AddArc(r.X, r.Y, r.Width, rad * 2, 180, -180)
                    p.AddLine(r.Right, r.Y + rad, r.Right, r.Bottom - rad)
                    p.AddArc(r.X, r.Bottom - rad * 2, r.Width, rad * 2, 0, 180)
                    p.CloseFigure()
                    PaintPath(g, view, p)
                    If Pen IsNot Nothing AndAlso rad > 0 Then g.DrawEllipse(Pen, r.X, r.Y, r.Width, rad * 2)
                Else
                    p.AddArc(r.X, r.Y, rad * 2, r.Height, 90, 180)
                    p.AddLine(r.X + rad, r.Y, r.Right - rad, r.Y)
                    p.AddArc(r.Right - rad * 2, r.Y, rad * 2, r.Height, 270, 180)
                    p.CloseFigure()
                    PaintPath(g, view, p)
                    If Pen IsNot Nothing AndAlso rad > 0 Then g.DrawEllipse(Pen, r.Right - rad * 2, r.Y, rad * 2, r.Height)
                End If
            End Using
        End Sub
    End Class

    ''' <summary>A figure (rectangle, ellipse, polygon, cloud ...) drawn to fit its bounds.</summary>
    <Serializable()> Public Class GoDrawing
        Inherits GoShape
        Private mFigure As GoFigure = GoFigure.Rectangle

        Public Sub New()
        End Sub
        Public Sub New(fig As GoFigure)
            mFigure = fig
        End Sub

        Public Property Figure As GoFigure
            Get
                Return mFigure
            End Get
            Set(value As GoFigure)
                mFigure = value
                InvalidateViews()
            End Set
        End Property

        ''' <summary>The outline of the figure at the current bounds.</summary>
        Public Function MakePath() As GraphicsPath
            Dim r As RectangleF = Bounds
            Dim p As New GraphicsPath()
            Dim cx As Single = r.X + r.Width / 2, cy As Single = r.Y + r.Height / 2
            Select Case mFigure
                Case GoFigure.Ellipse
                    p.AddEllipse(r)
                Case GoFigure.RoundRectangle
                    Dim c As Single = Math.Min(10, Math.Min(r.Width, r.Height) / 2)
                    If c <= 0 Then
                        p.AddRectangle(r)
                    Else
                        p.AddArc(r.X, r.Y, c * 2, c * 2, 180, 90)
                        p.AddArc(r.Right - c * 2, r.Y, c * 2, c * 2, 270, 90)
                        p.AddArc(r.Right - c * 2, r.Bottom - c * 2, c * 2, c * 2, 0, 90)
                        p.AddArc(r.X, r.Bottom - c * 2, c * 2, c * 2, 90, 90)
                        p.CloseFigure()
                    End If
                Case GoFigure.Triangle
                    p.AddPolygon(New PointF() {New PointF(cx, r.Y), New PointF(r.Right, r.Bottom), New PointF(r.X, r.Bottom)})
                Case GoFigure.Diamond
                    p.AddPolygon(New PointF() {New PointF(cx, r.Y), New PointF(r.Right, cy), New PointF(cx, r.Bottom), New PointF(r.X, cy)})
                Case GoFigure.Pentagon
                    p.AddPolygon(RegularPolygon(r, 5, -90))
                Case GoFigure.Hexagon
                    p.AddPolygon(RegularPolygon(r, 6, 0))
                Case GoFigure.Octagon
                    p.AddPolygon(RegularPolygon(r, 8, 22.5))
                Case GoFigure.Cloud
                    Dim w As Single = r.Width, h As Single = r.Height
                    p.AddArc(r.X, r.Y + h * 0.25F, w * 0.4F, h * 0.5F, 90, 180)
                    p.AddArc(r.X + w * 0.2F, r.Y, w * 0.35F, h * 0.45F, 180, 180)
                    p.AddArc(r.X + w * 0.45F, r.Y + h * 0.05F, w * 0.35F, h * 0.4F, 200, 160)
                    p.AddArc(r.X + w * 0.6F, r.Y + h * 0.25F, w * 0.4F, h * 0.5F, 270, 180)
                    p.AddArc(r.X + w * 0.4F, r.Y + h * 0.5F, w * 0.4F, h * 0.5F, 0, 180)
                    p.AddArc(r.X + w * 0.1F, r.Y + h * 0.5F, w * 0.4F, h * 0.5F, 0, 180)
                    p.CloseFigure()
                ' Every figure not listed above is drawn here as a plain rectangle. GoDiagram's
                ' GoDrawing, by contrast, gives each GoFigure value its own outline.
                Case Else
                    p.AddRectangle(r)
            End Select
            Return p
        End Function

        Private Shared Function RegularPolygon(r As RectangleF, n As Integer, startDeg As Double) As PointF()
            Dim pts(n - 1) As PointF
            For i As Integer = 0 To n - 1
                Dim a As Double = (startDeg + i * 360.0 / n) * Math.PI / 180
                pts(i) = New PointF(CSng(r.X + r.Width / 2 + Math.Cos(a) * r.Width / 2), CSng(r.Y + r.Height / 2 + Math.Sin(a) * r.Height / 2))
            Next
            Return pts
        End Function

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Using p As GraphicsPath = MakePath()
                PaintPath(g, view, p)
            End Using
        End Sub
    End Class

    ''' <summary>A selection handle: a frame around a selected object, or a small square that resizes it.</summary>
    <Serializable()> Public Class GoHandle
        Inherits GoShape
        Implements IGoHandle

        Private mStyle As GoHandleStyle = GoHandleStyle.Rectangle
        Public Property Filled As Boolean = True
        Friend Property IsBoundingHandle As Boolean

        Public Sub New()
            Selectable = False
            Printable = False
            Resizable = False
            Movable = False
        End Sub

        Public ReadOnly Property GoObject As GoObject Implements IGoHandle.GoObject
            Get
                Return Me
            End Get
        End Property
        Public Property HandleID As Integer Implements IGoHandle.HandleID
        Public Property HandledObject As GoObject Implements IGoHandle.HandledObject
        Public Property SelectedObject As GoObject Implements IGoHandle.SelectedObject
        Public Property CursorName As String Implements IGoHandle.CursorName

        Public Property Style As GoHandleStyle
            Get
                Return mStyle
            End Get
            Set(value As GoHandleStyle)
                mStyle = value
                InvalidateViews()
            End Set
        End Property

        Friend Sub PlaceAt(loc As PointF, view As GoView)
            Dim w As Single = 6, h As Single = 6
            If view IsNot Nothing Then
                Dim s As Single = Math.Max(view.DocScale, 0.0001F)
                w = If(view.ResizeHandleWidth > 0, view.ResizeHandleWidth, 6 / s)
                h = If(view.ResizeHandleHeight > 0, view.ResizeHandleHeight, 6 / s)
            End If
            SetBoundsQuiet(New RectangleF(loc.X - w / 2, loc.Y - h / 2, w, h))
        End Sub

        ''' <summary>Follows the handled object, so handles stay on it while it moves.</summary>
        Friend Sub UpdatePosition(view As GoView)
            If HandledObject Is Nothing Then Return
            If IsBoundingHandle Then
                SetBoundsQuiet(HandledObject.Bounds)
            Else
                PlaceAt(HandledObject.HandlePoint(HandleID), view)
            End If
        End Sub

        Public Overrides Function ContainsPoint(p As PointF) As Boolean
            If IsBoundingHandle OrElse mStyle = GoHandleStyle.None Then Return False
            Dim r As RectangleF = Bounds
            r.Inflate(1, 1)
            Return r.Contains(p)
        End Function

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            UpdatePosition(view)
            If mStyle = GoHandleStyle.None Then Return
            Dim primary As Boolean = view Is Nothing OrElse view.Selection.Primary Is SelectedObject
            Dim col As Color = Color.Blue
            If view IsNot Nothing Then col = If(view.Focused OrElse view.NoFocusSelectionColor = Color.Empty, If(primary, view.PrimarySelectionColor, view.SecondarySelectionColor), view.NoFocusSelectionColor)
            Dim r As RectangleF = Bounds
            If IsBoundingHandle Then
                If TypeOf HandledObject Is GoStroke Then Return
                Dim pw As Single = If(view Is Nothing, 1, view.ResizeHandlePenWidth)
                Using pn As New Pen(col, Math.Max(pw, 0.01F))
                    g.DrawRectangle(pn, r.X, r.Y, r.Width, r.Height)
                End Using
                Return
            End If
            Dim pen As Pen = Me.Pen
            Using pn As New Pen(If(pen Is Nothing OrElse pen.Color = Color.Black, col, pen.Color), If(pen Is Nothing, 1, Math.Max(pen.Width, 0.01F)))
                Using br As New SolidBrush(If(BrushColor = Color.Empty, col, BrushColor))
                    If mStyle = GoHandleStyle.Ellipse Then
                        If Filled Then g.FillEllipse(br, r)
                        g.DrawEllipse(pn, r)
                    Else
                        If Filled Then g.FillRectangle(br, r)
                        g.DrawRectangle(pn, r.X, r.Y, r.Width, r.Height)
                    End If
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>The grid drawn behind a view's document; it also snaps points to its cells.</summary>
    <Serializable()> Public Class GoGrid
        Inherits GoRectangle

        Private mUnboundedSpots As Integer = GoObject.TopLeft Or GoObject.TopRight Or GoObject.BottomLeft Or GoObject.BottomRight Or GoObject.MiddleTop Or GoObject.MiddleRight Or GoObject.MiddleBottom Or GoObject.MiddleLeft

        Public Sub New()
            Selectable = False
            Movable = False
            Resizable = False
            Pen = Nothing
            Brush = Nothing
        End Sub

        Public Property Style As GoViewGridStyle = GoViewGridStyle.None
        Public Property CellSize As SizeF = New SizeF(50, 50)
        Public Property Origin As PointF = New PointF(0, 0)
        Public Property OriginRelative As Boolean
        Public Property SnapDrag As GoViewSnapStyle = GoViewSnapStyle.None
        Public Property SnapResize As GoViewSnapStyle = GoViewSnapStyle.None
        Public Property SnapOpaque As Boolean
        Public Property SnapCellSpot As Integer = GoObject.Middle
        Public Property LineColor As Color = Color.LightGray
        Public Property LineWidth As Single = 0
        Public Property LineDashStyle As DashStyle = DashStyle.Solid
        Public Property LineDashPattern As Single()
        Public Property MajorLineColor As Color = Color.Gray
        Public Property MajorLineWidth As Single = 0
        Public Property MajorLineDashStyle As DashStyle = DashStyle.Solid
        Public Property MajorLineDashPattern As Single()
        Public Property MajorLineFrequency As Size = New Size(0, 0)

        Public Overridable Property UnboundedSpots As Integer
            Get
                Return mUnboundedSpots
            End Get
            Set(value As Integer)
                mUnboundedSpots = value
            End Set
        End Property

        Private ReadOnly Property GridOrigin As PointF
            Get
                If OriginRelative Then Return New PointF(Left + Origin.X, Top + Origin.Y)
                Return Origin
            End Get
        End Property

        Public Overridable Function CanSnapPoint(p As PointF, obj As GoObject, view As GoView) As Boolean
            Return CellSize.Width > 0 AndAlso CellSize.Height > 0
        End Function

        ''' <summary>The nearest grid point to p.</summary>
        Public Overridable Function SnapPoint(p As PointF, obj As GoObject, view As GoView) As PointF
            If Not CanSnapPoint(p, obj, view) Then Return p
            Dim o As PointF = GridOrigin
            Dim x As Single = CSng(Math.Round((p.X - o.X) / CellSize.Width)) * CellSize.Width + o.X
            Dim y As Single = CSng(Math.Round((p.Y - o.Y) / CellSize.Height)) * CellSize.Height + o.Y
            Return New PointF(x, y)
        End Function

        Private Function MakePen(major As Boolean, view As GoView) As Pen
            Dim c As Color = If(major, MajorLineColor, LineColor)
            Dim w As Single = If(major, MajorLineWidth, LineWidth)
            If w <= 0 Then w = 1 / Math.Max(0.0001F, If(view Is Nothing, 1, view.DocScale))
            Dim p As New Pen(c, w)
            Dim ds As DashStyle = If(major, MajorLineDashStyle, LineDashStyle)
            Dim pat As Single() = If(major, MajorLineDashPattern, LineDashPattern)
            If ds = DashStyle.Custom Then
                If pat IsNot Nothing AndAlso pat.Length > 0 Then p.DashPattern = pat
            Else
                p.DashStyle = ds
            End If
            Return p
        End Function

        Private Function FirstLine(start As Single, origin As Single, cell As Single) As Single
            Return CSng(Math.Floor((start - origin) / cell)) * cell + origin
        End Function

        Private Function IsMajor(v As Single, origin As Single, cell As Single, freq As Integer) As Boolean
            If freq <= 0 Then Return False
            Dim n As Long = CLng(Math.Round((v - origin) / cell))
            Return n Mod freq = 0
        End Function

        Protected Overridable Sub DrawGridLines(g As Graphics, view As GoView, clipRect As RectangleF)
            If CellSize.Width <= 0 OrElse CellSize.Height <= 0 Then Return
            Dim o As PointF = GridOrigin
            Dim r As RectangleF = RectangleF.Intersect(clipRect, Bounds)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If (r.Width / CellSize.Width) > 2000 OrElse (r.Height / CellSize.Height) > 2000 Then Return
            Using minor As Pen = MakePen(False, view), major As Pen = MakePen(True, view)
                Dim x As Single = FirstLine(r.X, o.X, CellSize.Width)
                While x <= r.Right
                    g.DrawLine(If(IsMajor(x, o.X, CellSize.Width, MajorLineFrequency.Width), major, minor), x, r.Y, x, r.Bottom)
                    x += CellSize.Width
                End While
                Dim y As Single = FirstLine(r.Y, o.Y, CellSize.Height)
                While y <= r.Bottom
                    g.DrawLine(If(IsMajor(y, o.Y, CellSize.Height, MajorLineFrequency.Height), major, minor), r.X, y, r.Right, y)
                    y += CellSize.Height
                End While
            End Using
        End Sub

        Protected Overridable Sub DrawGridDots(g As Graphics, view As GoView, clipRect As RectangleF)
            If CellSize.Width <= 0 OrElse CellSize.Height <= 0 Then Return
            Dim o As PointF = GridOrigin
            Dim r As RectangleF = RectangleF.Intersect(clipRect, Bounds)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If (r.Width / CellSize.Width) * (r.Height / CellSize.Height) > 200000 Then Return
            Dim d As Single = 1 / Math.Max(0.0001F, If(view Is Nothing, 1, view.DocScale))
            Using b As New SolidBrush(LineColor)
                Dim x As Single = FirstLine(r.X, o.X, CellSize.Width)
                While x <= r.Right
                    Dim y As Single = FirstLine(r.Y, o.Y, CellSize.Height)
                    While y <= r.Bottom
                        g.FillRectangle(b, x - d / 2, y - d / 2, d, d)
                        y += CellSize.Height
                    End While
                    x += CellSize.Width
                End While
            End Using
        End Sub

        Protected Overridable Sub DrawGridCrosses(g As Graphics, view As GoView, cross As SizeF, clipRect As RectangleF)
            If CellSize.Width <= 0 OrElse CellSize.Height <= 0 Then Return
            Dim o As PointF = GridOrigin
            Dim r As RectangleF = RectangleF.Intersect(clipRect, Bounds)
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            If (r.Width / CellSize.Width) * (r.Height / CellSize.Height) > 200000 Then Return
            Using p As Pen = MakePen(False, view)
                Dim x As Single = FirstLine(r.X, o.X, CellSize.Width)
                While x <= r.Right
                    Dim y As Single = FirstLine(r.Y, o.Y, CellSize.Height)
                    While y <= r.Bottom
                        g.DrawLine(p, x - cross.Width / 2, y, x + cross.Width / 2, y)
                        g.DrawLine(p, x, y - cross.Height / 2, x, y + cross.Height / 2)
                        y += CellSize.Height
                    End While
                    x += CellSize.Width
                End While
            End Using
        End Sub

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Dim clip As RectangleF = g.ClipBounds
            Select Case Style
                Case GoViewGridStyle.Line : DrawGridLines(g, view, clip)
                Case GoViewGridStyle.Dot : DrawGridDots(g, view, clip)
                Case GoViewGridStyle.Cross : DrawGridCrosses(g, view, New SizeF(CellSize.Width / 4, CellSize.Height / 4), clip)
            End Select
        End Sub
    End Class

    ''' <summary>The paper drawn behind a view's document when the view's SheetStyle asks for it.</summary>
    <Serializable()> Public Class GoSheet
        Inherits GoRectangle
        Public Sub New()
            Selectable = False
            Movable = False
            Resizable = False
            Pen = New Pen(Color.Gray, 1)
            BrushColor = Color.White
        End Sub
        ''' <summary>
        ''' The getter returns the sheet itself and the setter discards its value, so the paper
        ''' cannot be replaced in this stub. GoDiagram's GoSheet, by contrast, holds its paper as a
        ''' separate rectangle.
        ''' </summary>
        Public Property Paper As GoRectangle
            Get
                Return Me
            End Get
            Set(value As GoRectangle)
            End Set
        End Property
    End Class

    ''' <summary>A context menu an object may offer.</summary>
    Public Class GoContextMenu
        Inherits ContextMenuStrip
        Public Sub New()
        End Sub
        Public Sub New(view As GoView)
        End Sub
    End Class

End Namespace
