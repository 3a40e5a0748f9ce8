' Implements a self-drawn slider whose Value is always clamped into Minimum..Maximum by the Value
' setter, which repaints and raises ValueChanged. Every user action (mouse press, drag, wheel,
' keys) goes through UserSetValue, so Scroll fires only when user input actually moved the value,
' and code-set values never raise it. Painting and dragging share one mapping: ValueToX turns a
' value into a pixel using TrackLeft and TrackWidth, and XToValue reverses it. Dragging is a
' three-step sequence: OnMouseDown sets mDragging and captures the mouse, OnMouseMove follows the
' pointer while the flag is set, and OnMouseUp clears both.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Horizontal track bar drawn by the control itself: a rounded bar, the elapsed part from
''' Minimum to Value in the elapsed colors and a rounded thumb. The mouse drags the thumb or
''' pages toward the pointer, the wheel and the arrow and page keys step the value.
''' </summary>
<DefaultEvent("Scroll"), DefaultProperty("Value")> Public Class AFTTrackBar
    Inherits Control

    ''' <summary>
    ''' Preset colors. Choosing a scheme sets the elapsed colors; none keeps the colors as set.
    ''' </summary>
    Public Enum ColorSchemes
        none
        AFTGreen
    End Enum

    ''' <summary>
    ''' Raised when the user moves the thumb with the mouse, the wheel or the keyboard.
    ''' </summary>
    Public Event Scroll As EventHandler
    ''' <summary>
    ''' Raised whenever Value changes, by the user or by code.
    ''' </summary>
    Public Event ValueChanged As EventHandler

    ''' <summary>
    ''' The setters keep mMinimum &lt;= mValue &lt;= mMaximum: moving one bound past the other drags
    ''' the other bound along, and the value is then pulled into the new range.
    ''' </summary>
    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 10
    Private mValue As Integer = 0
    ''' <summary>
    ''' Both step sizes are unsigned; the key or the click side decides the direction, and the
    ''' handlers convert them with CInt before adding or subtracting.
    ''' </summary>
    Private mSmallChange As UInteger = 1
    Private mLargeChange As UInteger = 5
    ''' <summary>
    ''' Thumb width in pixels; it also sets the track margins, e.g. 11 gives TrackLeft 6 and, on a
    ''' 100-pixel-wide control, TrackWidth 87.
    ''' </summary>
    Private mThumbSize As Integer = 11
    ''' <summary>
    ''' Corner sizes are doubled by RoundRect into arc diameters and capped to the rectangle being
    ''' drawn.
    ''' </summary>
    Private mThumbRoundRectSize As New Size(4, 4)
    Private mBorderRoundRectSize As New Size(4, 4)
    Private mMouseWheelBarPartitions As Integer = 10
    Private mColorScheme As ColorSchemes = ColorSchemes.none
    Private mColorBarInner As Color = SystemColors.Control
    Private mColorBarOuter As Color = SystemColors.Control
    Private mColorBarPen As Color = SystemColors.ControlDark
    Private mColorElapsedInner As Color = Color.LawnGreen
    Private mColorElapsedOuter As Color = Color.LimeGreen
    Private mColorThumbInner As Color = SystemColors.ControlLight
    Private mColorThumbOuter As Color = SystemColors.Control
    Private mColorThumbPen As Color = SystemColors.ControlDarkDark
    ''' <summary>
    ''' True only between a left press on the thumb and the next mouse-up; while it is set, mouse
    ''' moves set the value from the pointer's X.
    ''' </summary>
    Private mDragging As Boolean = False

    Public Sub New()
        MyBase.New()
        ' OnPaint draws everything, double-buffered. ResizeRedraw is needed because all geometry
        ' derives from ClientSize, and Selectable lets the control take focus so the keys reach
        ' it.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        Me.Size = New Size(100, 20)
    End Sub

#Region " Range and value "

    <Category("_AFT"), DefaultValue(0)> Public Property Minimum As Integer
        Get
            Return mMinimum
        End Get
        Set(value As Integer)
            ' Maximum is adjusted before Value is touched so that the Value setter clamps to the
            ' new range, e.g. Min 0, Max 10, Value 3 and Minimum set to 15 gives Max 15 and Value
            ' 15.
            mMinimum = value
            If mMaximum < mMinimum Then mMaximum = mMinimum
            ' Going through the property rather than the field raises ValueChanged but not Scroll.
            If mValue < mMinimum Then Me.Value = mMinimum
            Invalidate()
        End Set
    End Property

    <Category("_AFT"), DefaultValue(10)> Public Property Maximum As Integer
        Get
            Return mMaximum
        End Get
        Set(value As Integer)
            ' Mirror of the Minimum setter: lowering Maximum below Minimum moves Minimum down with
            ' it, then Value is clamped.
            mMaximum = value
            If mMinimum > mMaximum Then mMinimum = mMaximum
            If mValue > mMaximum Then Me.Value = mMaximum
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Current position, kept between Minimum and Maximum.
    ''' </summary>
    <Category("_AFT"), DefaultValue(0)> Public Property Value As Integer
        Get
            Return mValue
        End Get
        Set(value As Integer)
            ' The clamp runs before the comparison, so setting the current value or one clamped
            ' back to it raises nothing and skips the repaint.
            Dim v As Integer = Math.Max(mMinimum, Math.Min(mMaximum, value))
            If v <> mValue Then
                mValue = v
                Invalidate()
                OnValueChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    <Category("_AFT"), DefaultValue(GetType(UInteger), "1")> Public Property SmallChange As UInteger
        Get
            Return mSmallChange
        End Get
        Set(value As UInteger)
            mSmallChange = value
        End Set
    End Property

    <Category("_AFT"), DefaultValue(GetType(UInteger), "5")> Public Property LargeChange As UInteger
        Get
            Return mLargeChange
        End Get
        Set(value As UInteger)
            mLargeChange = value
        End Set
    End Property

    ''' <summary>
    ''' One wheel notch moves the value by the range divided by this number (at least 1).
    ''' </summary>
    <Category("_AFT"), DefaultValue(10)> Public Property MouseWheelBarPartitions As Integer
        Get
            Return mMouseWheelBarPartitions
        End Get
        Set(value As Integer)
            ' The floor of 1 keeps the integer division in OnMouseWheel from dividing by zero.
            mMouseWheelBarPartitions = Math.Max(1, value)
        End Set
    End Property

#End Region

#Region " Look "

    <Category("_AFT"), DefaultValue(11)> Public Property ThumbSize As Integer
        Get
            Return mThumbSize
        End Get
        Set(value As Integer)
            ' At least 1 so the thumb rectangle and the track margins stay positive.
            mThumbSize = Math.Max(1, value)
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ThumbRoundRectSize As Size
        Get
            Return mThumbRoundRectSize
        End Get
        Set(value As Size)
            mThumbRoundRectSize = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property BorderRoundRectSize As Size
        Get
            Return mBorderRoundRectSize
        End Get
        Set(value As Size)
            mBorderRoundRectSize = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT"), DefaultValue(ColorSchemes.none)> Public Property ColorScheme As ColorSchemes
        Get
            Return mColorScheme
        End Get
        Set(value As ColorSchemes)
            mColorScheme = value
            ' Only AFTGreen writes colors; choosing none leaves whatever colors are set, and
            ' setting an elapsed color afterwards does not reset the property.
            If value = ColorSchemes.AFTGreen Then
                mColorElapsedInner = Color.LawnGreen
                mColorElapsedOuter = Color.LimeGreen
            End If
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ColorBarInner As Color
        Get
            Return mColorBarInner
        End Get
        Set(value As Color)
            mColorBarInner = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ColorBarOuter As Color
        Get
            Return mColorBarOuter
        End Get
        Set(value As Color)
            mColorBarOuter = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ColorBarPen As Color
        Get
            Return mColorBarPen
        End Get
        Set(value As Color)
            mColorBarPen = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ColorElapsedInner As Color
        Get
            Return mColorElapsedInner
        End Get
        Set(value As Color)
            mColorElapsedInner = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ColorElapsedOuter As Color
        Get
            Return mColorElapsedOuter
        End Get
        Set(value As Color)
            mColorElapsedOuter = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ColorThumbInner As Color
        Get
            Return mColorThumbInner
        End Get
        Set(value As Color)
            mColorThumbInner = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ColorThumbOuter As Color
        Get
            Return mColorThumbOuter
        End Get
        Set(value As Color)
            mColorThumbOuter = value
            Invalidate()
        End Set
    End Property

    <Category("_AFT")> Public Property ColorThumbPen As Color
        Get
            Return mColorThumbPen
        End Get
        Set(value As Color)
            mColorThumbPen = value
            Invalidate()
        End Set
    End Property

#End Region

#Region " Events "

    Protected Overridable Sub OnScroll(e As EventArgs)
        RaiseEvent Scroll(Me, e)
    End Sub

    Protected Overridable Sub OnValueChanged(e As EventArgs)
        RaiseEvent ValueChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Sets the value from the user and raises Scroll when it moved.
    ''' </summary>
    Private Sub UserSetValue(newValue As Integer)
        ' Compares before and after because the setter clamps: pushing against either end leaves
        ' the value unchanged and raises neither event.
        Dim old As Integer = mValue
        Me.Value = newValue
        If mValue <> old Then OnScroll(EventArgs.Empty)
    End Sub

#End Region

#Region " Geometry and drawing "

    Private ReadOnly Property TrackLeft As Integer
        Get
            ' Half the thumb plus one pixel, so a thumb centred on the track start at Minimum
            ' still fits inside the client area.
            Return mThumbSize \ 2 + 1
        End Get
    End Property

    Private ReadOnly Property TrackWidth As Integer
        Get
            ' The floor of 1 keeps XToValue from dividing by zero on a control narrower than the
            ' thumb.
            Return Math.Max(1, Me.ClientSize.Width - mThumbSize - 2)
        End Get
    End Property

    Private Function ValueToX(v As Integer) As Integer
        ' An empty range would divide by zero, so the thumb sits at the track start.
        If mMaximum = mMinimum Then Return TrackLeft
        ' E.g. range 0..10, Value 5, TrackLeft 6 and TrackWidth 87: 0.5 * 87 = 43.5, which CInt
        ' rounds to even as 44, giving X 50.
        Return TrackLeft + CInt(CDbl(v - mMinimum) / (mMaximum - mMinimum) * TrackWidth)
    End Function

    Private Function XToValue(x As Integer) As Integer
        If mMaximum = mMinimum Then Return mMinimum
        ' Pixels outside the track give a fraction outside 0..1 and a value out of range, which
        ' the Value setter clamps. E.g. X 50 gives 44/87 ≈ 0.506, so 5.06 rounds to 5.
        Dim f As Double = CDbl(x - TrackLeft) / TrackWidth
        Return mMinimum + CInt(Math.Round(f * (mMaximum - mMinimum)))
    End Function

    Private Shared Function RoundRect(r As Rectangle, corner As Size) As GraphicsPath
        Dim path As New GraphicsPath
        ' A corner that is zero or negative in either direction falls back to a plain rectangle.
        Dim cw As Integer = Math.Min(corner.Width * 2, r.Width)
        Dim ch As Integer = Math.Min(corner.Height * 2, r.Height)
        If cw <= 0 OrElse ch <= 0 Then
            path.AddRectangle(r)
            Return path
        End If
        ' The four quarter arcs run clockwise from the top-left, and CloseFigure joins them with
        ' straight edges.
        path.AddArc(r.Left, r.Top, cw, ch, 180, 90)
        path.AddArc(r.Right - cw, r.Top, cw, ch, 270, 90)
        path.AddArc(r.Right - cw, r.Bottom - ch, cw, ch, 0, 90)
        path.AddArc(r.Left, r.Bottom - ch, cw, ch, 90, 90)
        path.CloseFigure()
        Return path
    End Function

    Private Shared Sub FillGradient(g As System.Drawing.Graphics, path As GraphicsPath, r As Rectangle, inner As Color, outer As Color)
        ' A gradient brush cannot be built on a zero-width or zero-height rectangle, so empty
        ' areas are skipped.
        If r.Width <= 0 OrElse r.Height <= 0 Then Return
        ' The brush rectangle reaches one pixel below the filled area, so the outer color is
        ' reached just past the bottom edge.
        Using b As New LinearGradientBrush(New Rectangle(r.X, r.Y, r.Width, r.Height + 1), inner, outer, LinearGradientMode.Vertical)
            g.FillPath(b, path)
        End Using
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As System.Drawing.Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        ' The bar is a quarter of the height (at least 4 pixels) and centred vertically, e.g.
        ' height 20 gives bar height 5 and top 7.
        Dim barHeight As Integer = Math.Max(4, Me.ClientSize.Height \ 4)
        Dim barTop As Integer = (Me.ClientSize.Height - barHeight) \ 2
        Dim bar As New Rectangle(TrackLeft, barTop, TrackWidth, barHeight)
        Using path As GraphicsPath = RoundRect(bar, mBorderRoundRectSize)
            FillGradient(g, path, bar, mColorBarInner, mColorBarOuter)
            Dim thumbX As Integer = ValueToX(mValue)
            ' The elapsed part runs up to the thumb centre; at Minimum its width is 0, and it is
            ' not drawn.
            Dim elapsed As New Rectangle(bar.Left, bar.Top, thumbX - bar.Left, bar.Height)
            If elapsed.Width > 0 Then
                Using ep As GraphicsPath = RoundRect(elapsed, mBorderRoundRectSize)
                    FillGradient(g, ep, elapsed, mColorElapsedInner, mColorElapsedOuter)
                End Using
            End If
            ' The outline is drawn after both fills so it lies over the edge of the elapsed part.
            Using p As New Pen(mColorBarPen)
                g.DrawPath(p, path)
            End Using
            ' The thumb spans nearly the full client height, from Y 1 with height Height - 3, and
            ' is centred on the value's X.
            Dim thumb As New Rectangle(thumbX - mThumbSize \ 2, 1, mThumbSize, Math.Max(1, Me.ClientSize.Height - 3))
            Using tp As GraphicsPath = RoundRect(thumb, mThumbRoundRectSize)
                FillGradient(g, tp, thumb, mColorThumbInner, mColorThumbOuter)
                ' A disabled control draws the thumb outline in GrayText. OnEnabledChanged
                ' repaints to apply this.
                Using p As New Pen(If(Me.Enabled, mColorThumbPen, SystemColors.GrayText))
                    g.DrawPath(p, tp)
                End Using
            End Using
        End Using
        ' The focus rectangle depends on focus state, which is why the focus handlers below
        ' invalidate.
        If Me.Focused AndAlso Me.ShowFocusCues Then
            ControlPaint.DrawFocusRectangle(g, Me.ClientRectangle)
        End If
    End Sub

#End Region

#Region " Mouse and keyboard "

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Return
        ' Taking focus on click lets the arrow and page keys work straight after using the mouse.
        If Me.CanFocus Then Me.Focus()
        Dim thumbX As Integer = ValueToX(mValue)
        ' A press within half a thumb plus one pixel of the thumb centre starts a drag. Otherwise
        ' the value pages by LargeChange toward the pointer, once per press.
        If Math.Abs(e.X - thumbX) <= mThumbSize \ 2 + 1 Then
            mDragging = True
            ' Capture keeps mouse moves and the mouse-up coming to the control after the pointer
            ' leaves it.
            Me.Capture = True
        ElseIf e.X < thumbX Then
            UserSetValue(mValue - CInt(mLargeChange))
        Else
            UserSetValue(mValue + CInt(mLargeChange))
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Positioning is absolute: the thumb centre jumps to the pointer, regardless of where on
        ' the thumb it was grabbed.
        If mDragging Then UserSetValue(XToValue(e.X))
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        If mDragging Then
            mDragging = False
            Me.Capture = False
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        ' E.g. range 0..1000 with 10 partitions steps 100. Range 0..5 gives 5 \ 10 = 0, raised to
        ' 1.
        Dim stepSize As Integer = Math.Max(1, (mMaximum - mMinimum) \ mMouseWheelBarPartitions)
        ' Only the sign of Delta is used, so each wheel message moves one step whatever its size.
        UserSetValue(mValue + Math.Sign(e.Delta) * stepSize)
    End Sub

    Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
        ' Without this the arrow keys would be handled as focus navigation and never reach
        ' OnKeyDown.
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Select Case e.KeyCode
            ' Down decreases and Up increases, matching Left and Right.
            Case Keys.Left, Keys.Down
                UserSetValue(mValue - CInt(mSmallChange))
            Case Keys.Right, Keys.Up
                UserSetValue(mValue + CInt(mSmallChange))
            Case Keys.PageDown
                UserSetValue(mValue - CInt(mLargeChange))
            Case Keys.PageUp
                UserSetValue(mValue + CInt(mLargeChange))
            Case Keys.Home
                UserSetValue(mMinimum)
            Case Keys.End
                UserSetValue(mMaximum)
        End Select
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        ' Repaints to add or remove the focus rectangle.
        Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        Invalidate()
    End Sub

#End Region

End Class
