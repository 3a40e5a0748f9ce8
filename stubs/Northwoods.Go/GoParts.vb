' Stand-in for Northwoods GoDiagram (Northwoods.Go): GoStroke (poly-lines with arrowheads), GoImage, GoText and GoPort.

Namespace Northwoods.Go

    ''' <summary>A line through a list of points, with optional arrowheads at either end.</summary>
    <Serializable()> Public Class GoStroke
        Inherits GoShape

        Public Const AddedPoint As Integer = 1201
        Public Const RemovedPoint As Integer = 1202
        Public Const ModifiedPoint As Integer = 1203
        Public Const ChangedAllPoints As Integer = 1204
        Public Const RelinkableFromHandle As Integer = 1024
        Public Const RelinkableToHandle As Integer = 1025

        Private mPoints As New List(Of PointF)
        Private mPointsChanging As Integer

        ''' <summary>
        ''' These auto-properties record no Changed entry and repaint nothing when set, so undo does
        ''' not restore them; the library's GoStroke records each of these settings for undo and
        ''' repaints.
        ''' </summary>
        Public Property Style As GoStrokeStyle = GoStrokeStyle.Line
        Public Property Curviness As Single = 10
        Public Property ToArrow As Boolean
        Public Property FromArrow As Boolean
        Public Property ToArrowFilled As Boolean = True
        Public Property FromArrowFilled As Boolean = True
        Public Property ToArrowLength As Single = 10
        Public Property FromArrowLength As Single = 10
        Public Property ToArrowShaftLength As Single = 8
        Public Property FromArrowShaftLength As Single = 8
        Public Property ToArrowWidth As Single = 8
        Public Property FromArrowWidth As Single = 8
        Public Property ToArrowStyle As GoStrokeArrowheadStyle = GoStrokeArrowheadStyle.Polygon
        Public Property FromArrowStyle As GoStrokeArrowheadStyle = GoStrokeArrowheadStyle.Polygon
        Public Property HighlightPenColor As Color = Color.Empty
        Public Property HighlightPenWidth As Single
        Public Property Highlight As Boolean

        Public Sub New()
            Brush = New SolidBrush(Color.Black)
        End Sub

        Public Overridable ReadOnly Property PickMargin As Single
            Get
                Return 3
            End Get
        End Property

        Public ReadOnly Property PointsCount As Integer
            Get
                Return mPoints.Count
            End Get
        End Property

        Public Function GetPoint(i As Integer) As PointF
            Return mPoints(i)
        End Function

        Public Function CopyPointsArray() As PointF()
            Return mPoints.ToArray()
        End Function

        ''' <summary>Replaces the points and recomputes the bounds, recording the change for undo.</summary>
        Protected Sub ReplacePoints(newPoints As IEnumerable(Of PointF))
            Dim oldArr As PointF() = mPoints.ToArray()
            mPoints = New List(Of PointF)(newPoints)
            PointsChanged(oldArr)
        End Sub

        Private Sub PointsChanged(oldArr As PointF())
            Dim old As RectangleF = RawBounds
            Dim nb As RectangleF = ComputeBounds()
            mPointsChanging += 1
            Try
                SetBoundsQuiet(nb)
                If old <> nb Then OnBoundsChanged(old)
            Finally
                mPointsChanging -= 1
            End Try
            Changed(ChangedAllPoints, 0, oldArr, old, 0, mPoints.ToArray(), nb)
            If mParent IsNot Nothing Then mParent.OnChildBoundsChanged(Me, old)
            InvalidateViews()
        End Sub

        Public Overridable Sub SetPoint(i As Integer, p As PointF)
            If i < 0 OrElse i >= mPoints.Count Then Return
            If mPoints(i) = p Then Return
            Dim l As New List(Of PointF)(mPoints)
            l(i) = p
            ReplacePoints(l)
        End Sub

        Public Overridable Sub SetPoints(points As PointF())
            ReplacePoints(If(points, New PointF() {}))
        End Sub

        Public Overridable Function AddPoint(p As PointF) As Integer
            Dim l As New List(Of PointF)(mPoints)
            l.Add(p)
            ReplacePoints(l)
            Return l.Count - 1
        End Function

        Public Function AddPoint(x As Single, y As Single) As Integer
            Return AddPoint(New PointF(x, y))
        End Function

        Public Overridable Sub InsertPoint(i As Integer, p As PointF)
            Dim l As New List(Of PointF)(mPoints)
            If i < 0 Then i = 0
            If i > l.Count Then i = l.Count
            l.Insert(i, p)
            ReplacePoints(l)
        End Sub

        Public Overridable Sub RemovePoint(i As Integer)
            If i < 0 OrElse i >= mPoints.Count Then Return
            Dim l As New List(Of PointF)(mPoints)
            l.RemoveAt(i)
            ReplacePoints(l)
        End Sub

        Public Overridable Sub ClearPoints()
            ReplacePoints(New PointF() {})
        End Sub

        Public Property FirstPickIndex As Integer

        Protected Overrides Function ComputeBounds() As RectangleF
            If mPoints.Count = 0 Then Return New RectangleF(RawBounds.Location, New SizeF(0, 0))
            Dim x1 As Single = mPoints(0).X, y1 As Single = mPoints(0).Y, x2 As Single = x1, y2 As Single = y1
            For Each p As PointF In mPoints
                x1 = Math.Min(x1, p.X) : y1 = Math.Min(y1, p.Y)
                x2 = Math.Max(x2, p.X) : y2 = Math.Max(y2, p.Y)
            Next
            Return New RectangleF(x1, y1, x2 - x1, y2 - y1)
        End Function

        ''' <summary>When given new bounds, the points are moved (or stretched) to match.</summary>
        Protected Overrides Sub OnBoundsChanged(old As RectangleF)
            MyBase.OnBoundsChanged(old)
            If mPointsChanging > 0 OrElse mPoints.Count = 0 Then Return
            Dim r As RectangleF = RawBounds
            Dim sx As Single = If(old.Width > 0, r.Width / old.Width, 1)
            Dim sy As Single = If(old.Height > 0, r.Height / old.Height, 1)
            Dim oldArr As PointF() = mPoints.ToArray()
            For i As Integer = 0 To mPoints.Count - 1
                Dim p As PointF = mPoints(i)
                mPoints(i) = New PointF(r.X + (p.X - old.X) * sx, r.Y + (p.Y - old.Y) * sy)
            Next
            SetBoundsQuiet(ComputeBounds())
            Changed(ChangedAllPoints, 0, oldArr, old, 0, mPoints.ToArray(), RawBounds)
        End Sub

        Public Overrides Sub ChangeValue(e As GoChangedEventArgs, undo As Boolean)
            If e.SubHint = ChangedAllPoints Then
                Dim pts As PointF() = TryCast(e.GetValue(undo), PointF())
                If pts IsNot Nothing Then
                    mPoints = New List(Of PointF)(pts)
                    Dim old As RectangleF = RawBounds
                    mPointsChanging += 1
                    Try
                        SetBoundsQuiet(ComputeBounds())
                    Finally
                        mPointsChanging -= 1
                    End Try
                    If mParent IsNot Nothing Then mParent.OnChildBoundsChanged(Me, old)
                    InvalidateViews()
                End If
            ElseIf e.SubHint = ChangedBounds Then
                ' Bounds follow the points, which are recorded separately.
            Else
                MyBase.ChangeValue(e, undo)
            End If
        End Sub

        Protected Friend Overrides Sub MoveBy(dx As Single, dy As Single)
            If mPoints.Count = 0 Then
                MyBase.MoveBy(dx, dy)
                Return
            End If
            ReplacePoints(mPoints.Select(Function(p) New PointF(p.X + dx, p.Y + dy)).ToList())
        End Sub

        Protected Friend Overrides Function HandlePoint(handleId As Integer) As PointF
            If mPoints.Count > 0 Then
                If handleId = RelinkableFromHandle Then Return mPoints(0)
                If handleId = RelinkableToHandle Then Return mPoints(mPoints.Count - 1)
                If handleId >= LastHandle AndAlso handleId - LastHandle < mPoints.Count Then Return mPoints(handleId - LastHandle)
            End If
            Return MyBase.HandlePoint(handleId)
        End Function

        ''' <summary>The point on segment a-b nearest p; True when it lies between a and b.</summary>
        Public Shared Function NearestPointOnLine(a As PointF, b As PointF, p As PointF, ByRef result As PointF) As Boolean
            Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
            Dim len2 As Double = dx * dx + dy * dy
            If len2 = 0 Then
                result = a
                Return True
            End If
            Dim t As Double = ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / len2
            Dim inside As Boolean = t >= 0 AndAlso t <= 1
            If t < 0 Then t = 0
            If t > 1 Then t = 1
            result = New PointF(CSng(a.X + t * dx), CSng(a.Y + t * dy))
            Return inside
        End Function

        Private Shared Function DistanceToSegment(a As PointF, b As PointF, p As PointF) As Double
            Dim q As PointF
            NearestPointOnLine(a, b, p, q)
            Return Math.Sqrt((q.X - p.X) * (q.X - p.X) + (q.Y - p.Y) * (q.Y - p.Y))
        End Function

        ''' <summary>The index of the segment nearest p (segment i runs from point i to i+1), or -1.</summary>
        Public Function GetSegmentNearPoint(p As PointF) As Integer
            Return GetSegmentNearPoint(p, PickMargin)
        End Function

        Public Function GetSegmentNearPoint(p As PointF, fuzz As Single) As Integer
            Dim best As Integer = -1
            Dim bestD As Double = Double.MaxValue
            For i As Integer = 0 To mPoints.Count - 2
                Dim d As Double = DistanceToSegment(mPoints(i), mPoints(i + 1), p)
                If d <= fuzz AndAlso d < bestD Then bestD = d : best = i
            Next
            Return best
        End Function

        Public Overrides Function ContainsPoint(p As PointF) As Boolean
            Dim fuzz As Single = PickMargin + If(Pen Is Nothing, 0, Pen.Width / 2)
            For i As Integer = 0 To mPoints.Count - 2
                If DistanceToSegment(mPoints(i), mPoints(i + 1), p) <= fuzz Then Return True
            Next
            Return False
        End Function

        Public Overrides Function IntersectsRectangle(r As RectangleF) As Boolean
            For i As Integer = 0 To mPoints.Count - 2
                If SegmentHitsRect(mPoints(i), mPoints(i + 1), r) Then Return True
            Next
            Return mPoints.Count = 1 AndAlso r.Contains(mPoints(0))
        End Function

        Private Shared Function SegmentHitsRect(a As PointF, b As PointF, r As RectangleF) As Boolean
            If r.Contains(a) OrElse r.Contains(b) Then Return True
            Dim c1 As New PointF(r.X, r.Y), c2 As New PointF(r.Right, r.Y), c3 As New PointF(r.Right, r.Bottom), c4 As New PointF(r.X, r.Bottom)
            Return SegmentsCross(a, b, c1, c2) OrElse SegmentsCross(a, b, c2, c3) OrElse SegmentsCross(a, b, c3, c4) OrElse SegmentsCross(a, b, c4, c1)
        End Function

        Private Shared Function SegmentsCross(p1 As PointF, p2 As PointF, p3 As PointF, p4 As PointF) As Boolean
            Dim d1 As Double = Cross(p3, p4, p1), d2 As Double = Cross(p3, p4, p2)
            Dim d3 As Double = Cross(p1, p2, p3), d4 As Double = Cross(p1, p2, p4)
            Return ((d1 > 0 AndAlso d2 < 0) OrElse (d1 < 0 AndAlso d2 > 0)) AndAlso ((d3 > 0 AndAlso d4 < 0) OrElse (d3 < 0 AndAlso d4 > 0))
        End Function

        Private Shared Function Cross(a As PointF, b As PointF, c As PointF) As Double
            Return (CDbl(b.X) - a.X) * (CDbl(c.Y) - a.Y) - (CDbl(b.Y) - a.Y) * (CDbl(c.X) - a.X)
        End Function

        Public Overrides Function ExpandPaintBounds(rect As RectangleF, view As GoView) As RectangleF
            Dim w As Single = Math.Max(ToArrowLength, Math.Max(FromArrowLength, Math.Max(ToArrowWidth, FromArrowWidth)))
            rect = MyBase.ExpandPaintBounds(rect, view)
            rect.Inflate(w, w)
            Return rect
        End Function

        ''' <summary>Fills poly (4 points) with an arrowhead whose tip is at endPoint, pointing away from anchor.</summary>
        Protected Overridable Sub CalculateArrowhead(anchor As PointF, endPoint As PointF, atEnd As Boolean, poly As PointF())
            Dim len As Single = If(atEnd, ToArrowLength, FromArrowLength)
            Dim shaft As Single = If(atEnd, ToArrowShaftLength, FromArrowShaftLength)
            Dim width As Single = If(atEnd, ToArrowWidth, FromArrowWidth)
            Dim dx As Double = endPoint.X - anchor.X, dy As Double = endPoint.Y - anchor.Y
            Dim d As Double = Math.Sqrt(dx * dx + dy * dy)
            If d = 0 Then d = 1 : dx = 1 : dy = 0
            Dim ux As Double = dx / d, uy As Double = dy / d
            Dim nx As Double = -uy, ny As Double = ux
            poly(0) = endPoint
            poly(1) = New PointF(CSng(endPoint.X - ux * len + nx * width / 2), CSng(endPoint.Y - uy * len + ny * width / 2))
            poly(2) = New PointF(CSng(endPoint.X - ux * shaft), CSng(endPoint.Y - uy * shaft))
            poly(3) = New PointF(CSng(endPoint.X - ux * len - nx * width / 2), CSng(endPoint.Y - uy * len - ny * width / 2))
        End Sub

        Protected Overridable Sub DrawArrowhead(g As Graphics, view As GoView, pen As Pen, brush As Brush, atEnd As Boolean, offsetw As Single, offseth As Single, poly As PointF())
            If poly Is Nothing OrElse poly.Length < 4 Then Return
            Dim pts As PointF() = poly.Select(Function(p) New PointF(p.X + offsetw, p.Y + offseth)).ToArray()
            Dim filled As Boolean = If(atEnd, ToArrowFilled, FromArrowFilled)
            Dim style As GoStrokeArrowheadStyle = If(atEnd, ToArrowStyle, FromArrowStyle)
            Dim width As Single = If(atEnd, ToArrowWidth, FromArrowWidth)
            Select Case style
                Case GoStrokeArrowheadStyle.Circle
                    Dim r As New RectangleF(pts(0).X - width / 2, pts(0).Y - width / 2, width, width)
                    If filled AndAlso brush IsNot Nothing Then g.FillEllipse(brush, r)
                    If pen IsNot Nothing Then g.DrawEllipse(pen, r)
                Case GoStrokeArrowheadStyle.Square
                    Dim r As New RectangleF(pts(0).X - width / 2, pts(0).Y - width / 2, width, width)
                    If filled AndAlso brush IsNot Nothing Then g.FillRectangle(brush, r)
                    If pen IsNot Nothing Then g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                Case GoStrokeArrowheadStyle.Cross, GoStrokeArrowheadStyle.Slash
                    If pen IsNot Nothing Then
                        g.DrawLine(pen, pts(1), pts(3))
                        If style = GoStrokeArrowheadStyle.Cross Then g.DrawLine(pen, pts(0), pts(2))
                    End If
                Case Else
                    If filled AndAlso brush IsNot Nothing Then g.FillPolygon(brush, pts)
                    If pen IsNot Nothing Then g.DrawPolygon(pen, pts)
            End Select
        End Sub

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            If mPoints.Count < 2 Then Return
            Dim pts As PointF() = mPoints.ToArray()
            If Highlight AndAlso HighlightPenColor <> Color.Empty Then
                Using hp As New Pen(HighlightPenColor, Math.Max(HighlightPenWidth, 1))
                    g.DrawLines(hp, pts)
                End Using
            End If
            Dim pen As Pen = Me.Pen
            If pen IsNot Nothing Then
                If Style = GoStrokeStyle.Bezier AndAlso pts.Length >= 4 AndAlso (pts.Length - 1) Mod 3 = 0 Then
                    g.DrawBeziers(pen, pts)
                Else
                    g.DrawLines(pen, pts)
                End If
            End If
            Dim br As Brush = If(Brush, If(pen Is Nothing, Brushes.Black, New SolidBrush(pen.Color)))
            Dim poly(3) As PointF
            If ToArrow Then
                CalculateArrowhead(pts(pts.Length - 2), pts(pts.Length - 1), True, poly)
                DrawArrowhead(g, view, pen, br, True, 0, 0, poly)
            End If
            If FromArrow Then
                CalculateArrowhead(pts(1), pts(0), False, poly)
                DrawArrowhead(g, view, pen, br, False, 0, 0, poly)
            End If
        End Sub

        ''' <summary>A handle on each point when reshapable, else a frame.</summary>
        Public Overrides Sub AddSelectionHandles(sel As GoSelection, selectedObj As GoObject)
            RemoveSelectionHandles(sel)
            If Not (CanResize() AndAlso CanReshape()) Then
                sel.CreateBoundingHandle(Me, selectedObj)
                Return
            End If
            For i As Integer = 0 To mPoints.Count - 1
                Dim h As IGoHandle = CreateResizeHandle(HandleIdForPoint(i))
                If h Is Nothing Then Continue For
                h.HandledObject = Me
                h.SelectedObject = selectedObj
                Dim gh As GoHandle = TryCast(h, GoHandle)
                If gh IsNot Nothing Then gh.PlaceAt(mPoints(i), sel.View)
                sel.AddHandle(Me, h)
            Next
        End Sub

        Friend Overridable Function HandleIdForPoint(i As Integer) As Integer
            Return LastHandle + i
        End Function

        Public Overridable Function CreateResizeHandle(handleid As Integer) As IGoHandle
            Dim h As New GoHandle()
            h.HandleID = handleid
            h.HandledObject = Me
            h.Style = GoHandleStyle.Rectangle
            Return h
        End Function

        Public Overrides Sub DoResize(view As GoView, origRect As RectangleF, newPoint As PointF, whichHandle As Integer, evttype As GoInputState, min As SizeF, max As SizeF)
            Dim i As Integer = -1
            If whichHandle >= LastHandle Then
                i = whichHandle - LastHandle
            ElseIf whichHandle = RelinkableFromHandle Then
                i = 0
            ElseIf whichHandle = RelinkableToHandle Then
                i = mPoints.Count - 1
            End If
            If i >= 0 AndAlso i < mPoints.Count Then
                If evttype <> GoInputState.Cancel Then SetPoint(i, newPoint)
            Else
                MyBase.DoResize(view, origRect, newPoint, whichHandle, evttype, min, max)
            End If
        End Sub

        Protected Friend Overrides Sub CopyChildren(source As GoObject)
            MyBase.CopyChildren(source)
            mPoints = New List(Of PointF)(CType(source, GoStroke).mPoints)
        End Sub
    End Class

    ''' <summary>A picture drawn to fill its bounds.</summary>
    <Serializable()> Public Class GoImage
        Inherits GoObject
        <NonSerialized()> Private mImage As Image
        Public Property AutoResizes As Boolean = True
        ''' <summary>
        ''' Name is only stored in this stub and nothing here loads an image from it; the library's
        ''' GoImage uses Name to find and load its image.
        ''' </summary>
        Public Property Name As String
        Public Property Alignment As Integer = GoObject.Middle

        Public Sub New()
        End Sub

        Public Property Image As Image
            Get
                Return mImage
            End Get
            Set(value As Image)
                mImage = value
                If value IsNot Nothing AndAlso AutoResizes Then
                    Try
                        Size = New SizeF(value.Width, value.Height)
                    Catch ex As ArgumentException
                    End Try
                End If
                InvalidateViews()
            End Set
        End Property

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            If mImage Is Nothing Then Return
            Dim r As RectangleF = Bounds
            If Shadowed Then
                Dim off As SizeF = If(view Is Nothing, New SizeF(5, 5), view.ShadowOffset)
                Using b As New SolidBrush(If(view Is Nothing, Color.FromArgb(60, Color.Gray), view.ShadowColor))
                    g.FillRectangle(b, r.X + off.Width, r.Y + off.Height, r.Width, r.Height)
                End Using
            End If
            Try
                g.DrawImage(mImage, r)
            Catch ex As ArgumentException
            Catch ex As InvalidOperationException
            End Try
        End Sub
    End Class

    ''' <summary>Text drawn inside its bounds, which can size itself to the text.</summary>
    <Serializable()> Public Class GoText
        Inherits GoObject

        Public Const ChangedText As Integer = 1501
        <NonSerialized()> Private Shared sMeasure As Graphics

        Private mText As String = ""
        Private mFamilyName As String = "Microsoft Sans Serif"
        Private mFontSize As Single = 10
        Private mBold As Boolean
        Private mItalic As Boolean
        Private mUnderline As Boolean
        Private mStrikeThrough As Boolean
        Private mAlignment As Integer = GoObject.TopLeft
        Private mAutoResizes As Boolean = True
        Private mMultiline As Boolean
        Private mWrapping As Boolean
        Private mWrappingWidth As Single = 150
        Private mBordered As Boolean
        Private mTextColor As Color = Color.Black
        Private mBackgroundColor As Color = Color.White
        Private mTransparentBackground As Boolean = True

        Public Sub New()
            Resizable = False
            Editable = False
            AutoRescales = False
            UpdateSize()
        End Sub

        Public Overridable Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value = mText Then Return
                Dim old As String = mText
                mText = value
                Changed(ChangedText, 0, old, NullRect, 0, value, NullRect)
                UpdateSize()
                InvalidateViews()
            End Set
        End Property

        ''' <summary>
        ''' Apart from Text, the setters in this stub record no Changed entry, so undo does not
        ''' restore font, style, colour or layout settings; the library's GoText records each of
        ''' these properties for undo.
        ''' </summary>
        Public Property FamilyName As String
            Get
                Return mFamilyName
            End Get
            Set(value As String)
                mFamilyName = value
                UpdateSize()
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return mFontSize
            End Get
            Set(value As Single)
                If value <= 0 Then Return
                mFontSize = value
                UpdateSize()
            End Set
        End Property

        Public Property Bold As Boolean
            Get
                Return mBold
            End Get
            Set(value As Boolean)
                mBold = value
                UpdateSize()
            End Set
        End Property

        Public Property Italic As Boolean
            Get
                Return mItalic
            End Get
            Set(value As Boolean)
                mItalic = value
                UpdateSize()
            End Set
        End Property

        Public Property Underline As Boolean
            Get
                Return mUnderline
            End Get
            Set(value As Boolean)
                mUnderline = value
                InvalidateViews()
            End Set
        End Property

        Public Property StrikeThrough As Boolean
            Get
                Return mStrikeThrough
            End Get
            Set(value As Boolean)
                mStrikeThrough = value
                InvalidateViews()
            End Set
        End Property

        ''' <summary>The font made from FamilyName, FontSize and the style flags.</summary>
        Public Property Font As Font
            Get
                Dim st As FontStyle = FontStyle.Regular
                If mBold Then st = st Or FontStyle.Bold
                If mItalic Then st = st Or FontStyle.Italic
                If mUnderline Then st = st Or FontStyle.Underline
                If mStrikeThrough Then st = st Or FontStyle.Strikeout
                Try
                    Return New Font(mFamilyName, mFontSize, st)
                Catch ex As ArgumentException
                    Return New Font(FontFamily.GenericSansSerif, mFontSize, st)
                End Try
            End Get
            Set(value As Font)
                If value Is Nothing Then Return
                mFamilyName = value.FontFamily.Name
                mFontSize = value.SizeInPoints
                mBold = value.Bold
                mItalic = value.Italic
                mUnderline = value.Underline
                mStrikeThrough = value.Strikeout
                UpdateSize()
                InvalidateViews()
            End Set
        End Property

        Public Property Alignment As Integer
            Get
                Return mAlignment
            End Get
            Set(value As Integer)
                mAlignment = value
                InvalidateViews()
            End Set
        End Property

        Public Property AutoResizes As Boolean
            Get
                Return mAutoResizes
            End Get
            Set(value As Boolean)
                mAutoResizes = value
                UpdateSize()
            End Set
        End Property

        Public Property Multiline As Boolean
            Get
                Return mMultiline
            End Get
            Set(value As Boolean)
                mMultiline = value
                UpdateSize()
            End Set
        End Property

        Public Property Wrapping As Boolean
            Get
                Return mWrapping
            End Get
            Set(value As Boolean)
                mWrapping = value
                UpdateSize()
            End Set
        End Property

        Public Property WrappingWidth As Single
            Get
                Return mWrappingWidth
            End Get
            Set(value As Single)
                mWrappingWidth = value
                UpdateSize()
            End Set
        End Property

        Public Property Bordered As Boolean
            Get
                Return mBordered
            End Get
            Set(value As Boolean)
                mBordered = value
                InvalidateViews()
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return mTextColor
            End Get
            Set(value As Color)
                mTextColor = value
                InvalidateViews()
            End Set
        End Property

        Public Property BackgroundColor As Color
            Get
                Return mBackgroundColor
            End Get
            Set(value As Color)
                mBackgroundColor = value
                InvalidateViews()
            End Set
        End Property

        Public Property TransparentBackground As Boolean
            Get
                Return mTransparentBackground
            End Get
            Set(value As Boolean)
                mTransparentBackground = value
                InvalidateViews()
            End Set
        End Property

        Public Property StringTrimming As StringTrimming = StringTrimming.None

        Private Shared Function MeasureGraphics() As Graphics
            If sMeasure Is Nothing Then sMeasure = Graphics.FromImage(New Bitmap(1, 1))
            Return sMeasure
        End Function

        Private Function MakeFormat() As StringFormat
            Dim sf As New StringFormat(StringFormat.GenericTypographic)
            sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            If Not mMultiline AndAlso Not mWrapping Then sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap
            Select Case mAlignment
                Case TopRight, MiddleRight, BottomRight : sf.Alignment = StringAlignment.Far
                Case MiddleTop, Middle, MiddleBottom : sf.Alignment = StringAlignment.Center
                Case Else : sf.Alignment = StringAlignment.Near
            End Select
            Select Case mAlignment
                Case MiddleLeft, Middle, MiddleRight : sf.LineAlignment = StringAlignment.Center
                Case BottomLeft, MiddleBottom, BottomRight : sf.LineAlignment = StringAlignment.Far
                Case Else : sf.LineAlignment = StringAlignment.Near
            End Select
            sf.Trimming = StringTrimming
            Return sf
        End Function

        Private Function ShownText() As String
            If mMultiline Then Return mText
            Return mText.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace(vbCr, " ")
        End Function

        ''' <summary>With AutoResizes, fits the bounds to the text, keeping the Alignment spot in place.</summary>
        Protected Sub UpdateSize()
            If Not mAutoResizes Then
                InvalidateViews()
                Return
            End If
            Dim sz As SizeF
            Using f As Font = Font, sf As StringFormat = MakeFormat()
                Dim t As String = ShownText()
                If t.Length = 0 Then t = " "
                If mWrapping Then
                    sz = MeasureGraphics().MeasureString(t, f, New SizeF(mWrappingWidth, 100000), sf)
                Else
                    sz = MeasureGraphics().MeasureString(t, f, New PointF(0, 0), sf)
                End If
            End Using
            sz = New SizeF(CSng(Math.Ceiling(sz.Width)) + 2, CSng(Math.Ceiling(sz.Height)) + 1)
            If sz = Bounds.Size Then Return
            Dim anchor As PointF = GetSpotLocation(mAlignment)
            Dim r As RectangleF = Bounds
            Bounds = New RectangleF(r.Location, sz)
            SetSpotLocation(mAlignment, anchor)
        End Sub

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Dim r As RectangleF = Bounds
            If Not mTransparentBackground Then
                Using b As New SolidBrush(mBackgroundColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            If mBordered Then
                Using p As New Pen(mTextColor, 1)
                    g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
                End Using
            End If
            If mText.Length = 0 Then Return
            Using f As Font = Font, sf As StringFormat = MakeFormat(), b As New SolidBrush(mTextColor)
                g.DrawString(ShownText(), f, b, New RectangleF(r.X + 1, r.Y, Math.Max(r.Width, 1), Math.Max(r.Height, 1)), sf)
            End Using
        End Sub

        Public Overrides Sub ChangeValue(e As GoChangedEventArgs, undo As Boolean)
            If e.SubHint = ChangedText Then
                Text = CStr(e.GetValue(undo))
            Else
                MyBase.ChangeValue(e, undo)
            End If
        End Sub
    End Class

    ''' <summary>A point on a node where links connect; it knows the links that start and end at it.</summary>
    <Serializable()> Public Class GoPort
        Inherits GoShape
        Implements IGoPort

        Private mSourceLinks As New List(Of IGoLink)
        Private mDestinationLinks As New List(Of IGoLink)

        Public Property Style As GoPortStyle = GoPortStyle.Ellipse
        Public Property FromSpot As Integer = GoObject.NoSpot
        Public Property ToSpot As Integer = GoObject.NoSpot
        Public Property IsValidFrom As Boolean = True
        Public Property IsValidTo As Boolean = True
        Public Property IsValidSelfNode As Boolean = True
        Public Property IsValidDuplicateLinks As Boolean = True
        Public Property PortObject As GoObject

        Public Sub New()
            Size = New SizeF(6, 6)
            Selectable = False
            Movable = False
            Resizable = False
        End Sub

        Public ReadOnly Property GoObject As GoObject Implements IGoPort.GoObject
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Node As IGoNode Implements IGoPort.Node
            Get
                Dim o As GoObject = Parent
                While o IsNot Nothing
                    If TypeOf o Is IGoNode Then Return CType(o, IGoNode)
                    o = o.Parent
                End While
                Return Nothing
            End Get
        End Property

        ''' <summary>Links that end here (this is their ToPort).</summary>
        Public ReadOnly Property SourceLinks As GoNodeLinkEnumerator
            Get
                Return New GoNodeLinkEnumerator(mSourceLinks)
            End Get
        End Property

        ''' <summary>Links that start here (this is their FromPort).</summary>
        Public ReadOnly Property DestinationLinks As GoNodeLinkEnumerator
            Get
                Return New GoNodeLinkEnumerator(mDestinationLinks)
            End Get
        End Property

        Public ReadOnly Property Links As GoNodeLinkEnumerator Implements IGoPort.Links
            Get
                Return New GoNodeLinkEnumerator(mDestinationLinks.Concat(mSourceLinks))
            End Get
        End Property

        Public ReadOnly Property LinksCount As Integer
            Get
                Return Links.Count
            End Get
        End Property

        Public ReadOnly Property SourceLinksCount As Integer
            Get
                Return mSourceLinks.Count
            End Get
        End Property

        Public ReadOnly Property DestinationLinksCount As Integer
            Get
                Return mDestinationLinks.Count
            End Get
        End Property

        ''' <summary>Connects a link that ends here: it is listed here and this port becomes its ToPort.</summary>
        Public Sub AddSourceLink(l As IGoLink) Implements IGoPort.AddSourceLink
            If l Is Nothing Then Return
            If Not mSourceLinks.Contains(l) Then mSourceLinks.Add(l)
            If l.ToPort IsNot Me Then l.ToPort = Me
        End Sub

        ''' <summary>Connects a link that starts here: it is listed here and this port becomes its FromPort.</summary>
        Public Sub AddDestinationLink(l As IGoLink) Implements IGoPort.AddDestinationLink
            If l Is Nothing Then Return
            If Not mDestinationLinks.Contains(l) Then mDestinationLinks.Add(l)
            If l.FromPort IsNot Me Then l.FromPort = Me
        End Sub

        ''' <summary>Forgets the link; if the link still names this port at either end, that end is cleared.</summary>
        Public Sub RemoveLink(l As IGoLink) Implements IGoPort.RemoveLink
            If l Is Nothing Then Return
            mSourceLinks.Remove(l)
            mDestinationLinks.Remove(l)
            If l.FromPort Is Me Then l.FromPort = Nothing
            If l.ToPort Is Me Then l.ToPort = Nothing
        End Sub

        Public Sub ClearLinks()
            For Each l As IGoLink In mSourceLinks.Concat(mDestinationLinks).ToArray()
                RemoveLink(l)
            Next
        End Sub

        Public Function ContainsLink(l As IGoLink) As Boolean Implements IGoPort.ContainsLink
            Return mSourceLinks.Contains(l) OrElse mDestinationLinks.Contains(l)
        End Function

        Friend Sub ForgetLink(l As IGoLink)
            mSourceLinks.Remove(l)
            mDestinationLinks.Remove(l)
        End Sub

        ''' <summary>Where a link attaches: the spot when one is set, else the centre.</summary>
        Public Overridable Function GetLinkPoint(l As IGoLink, fromEnd As Boolean) As PointF Implements IGoPort.GetLinkPoint
            Dim spot As Integer = If(fromEnd, FromSpot, ToSpot)
            ' With NoSpot this stub always returns the centre; the library's GoPort instead aims
            ' from the link's other end and returns where that line meets the port's edge.
            If spot = NoSpot Then Return Center
            Return GetSpotLocation(spot)
        End Function

        ''' <summary>When the port moves, its links follow.</summary>
        Protected Overrides Sub OnBoundsChanged(old As RectangleF)
            MyBase.OnBoundsChanged(old)
            For Each l As IGoLink In mSourceLinks.Concat(mDestinationLinks).ToArray()
                l.OnPortChanged(Me)
            Next
        End Sub

        Public Overrides Sub Paint(g As Graphics, view As GoView)
            Dim r As RectangleF = Bounds
            Using p As New GraphicsPath()
                Select Case Style
                    ' For the Object style this stub draws nothing; the library's GoPort draws its
                    ' PortObject within the port's bounds.
                    Case GoPortStyle.None, GoPortStyle.Object
                        Return
                    Case GoPortStyle.Rectangle
                        p.AddRectangle(r)
                    Case GoPortStyle.Triangle
                        p.AddPolygon(New PointF() {New PointF(r.X + r.Width / 2, r.Y), New PointF(r.Right, r.Bottom), New PointF(r.X, r.Bottom)})
                    Case GoPortStyle.Diamond
                        p.AddPolygon(New PointF() {New PointF(r.X + r.Width / 2, r.Y), New PointF(r.Right, r.Y + r.Height / 2), New PointF(r.X + r.Width / 2, r.Bottom), New PointF(r.X, r.Y + r.Height / 2)})
                    Case Else
                        p.AddEllipse(r)
                End Select
                PaintPath(g, view, p)
            End Using
        End Sub

        Protected Friend Overrides Sub CopyChildren(source As GoObject)
            MyBase.CopyChildren(source)
            mSourceLinks = New List(Of IGoLink)
            mDestinationLinks = New List(Of IGoLink)
        End Sub
    End Class

End Namespace
