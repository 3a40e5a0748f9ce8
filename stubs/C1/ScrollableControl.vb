' Stand-in for ComponentOne's C1.Win.C1FlexGrid.Util.BaseControls.ScrollableControl: a control
' with its own scroll bars over a content area larger than the window, and a pixel scroll position.

Namespace C1.Win.C1FlexGrid.Util.BaseControls

    Public Class ScrollableControl
        Inherits Control

        Friend ReadOnly HBar As New HScrollBar
        Friend ReadOnly VBar As New VScrollBar
        Private _offset As Point
        Private _scrollBars As ScrollBars = ScrollBars.Both
        Private _updating As Boolean
        ''' <summary>Scroll bars shown even when everything fits.</summary>
        Friend AlwaysShowBars As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            HBar.Visible = False
            VBar.Visible = False
            HBar.TabStop = False
            VBar.TabStop = False
            AddHandler HBar.Scroll, AddressOf BarScrolled
            AddHandler VBar.Scroll, AddressOf BarScrolled
            AttachBars()
        End Sub

        ''' <summary>Puts the bars back among the child controls, as callers may clear them.</summary>
        Friend Sub AttachBars()
            If Not Controls.Contains(HBar) Then Controls.Add(HBar)
            If Not Controls.Contains(VBar) Then Controls.Add(VBar)
        End Sub

        ''' <summary>The whole content size in pixels, the fixed (unscrolled) part included.</summary>
        Protected Overridable Function GetContentSize() As Size
            Return ClientSize
        End Function

        ''' <summary>The top-left part of the content that never scrolls.</summary>
        Protected Overridable Function GetFixedSize() As Size
            Return Size.Empty
        End Function

        ''' <summary>Which scroll bars the control may show.</summary>
        Public Property ScrollBars As ScrollBars
            Get
                Return _scrollBars
            End Get
            Set(value As ScrollBars)
                _scrollBars = value
                UpdateScrollBars()
            End Set
        End Property

        ''' <summary>Which scroll bars are showing now.</summary>
        Public ReadOnly Property ScrollBarsVisible As ScrollBars
            Get
                Dim r As ScrollBars = ScrollBars.None
                If HBar.Visible Then r = r Or ScrollBars.Horizontal
                If VBar.Visible Then r = r Or ScrollBars.Vertical
                Return r
            End Get
        End Property

        ''' <summary>The window area left for content once the shown bars are taken off.</summary>
        Protected ReadOnly Property ViewSize As Size
            Get
                Dim w = ClientSize.Width - If(VBar.Visible, VBar.Width, 0)
                Dim h = ClientSize.Height - If(HBar.Visible, HBar.Height, 0)
                Return New Size(Math.Max(0, w), Math.Max(0, h))
            End Get
        End Property

        ''' <summary>The scroll offset as a point with negative coordinates (0, 0 is unscrolled).</summary>
        Public Overridable Property ScrollPosition As Point
            Get
                Return New Point(-_offset.X, -_offset.Y)
            End Get
            Set(value As Point)
                SetOffset(New Point(-value.X, -value.Y))
            End Set
        End Property

        Friend ReadOnly Property Offset As Point
            Get
                Return _offset
            End Get
        End Property

        Friend Function MaxOffset() As Point
            Dim content = GetContentSize()
            Dim view = ViewSize
            Return New Point(Math.Max(0, content.Width - view.Width), Math.Max(0, content.Height - view.Height))
        End Function

        Friend Sub SetOffset(p As Point)
            Dim m = MaxOffset()
            Dim n As New Point(Math.Max(0, Math.Min(p.X, m.X)), Math.Max(0, Math.Min(p.Y, m.Y)))
            If n = _offset Then Return
            Dim changed As ScrollBars = ScrollBars.None
            If n.X <> _offset.X Then changed = changed Or ScrollBars.Horizontal
            If n.Y <> _offset.Y Then changed = changed Or ScrollBars.Vertical
            _offset = n
            SyncBars()
            Invalidate()
            OnScrollChanged(changed)
        End Sub

        ''' <summary>Called after the scroll position has moved.</summary>
        Friend Overridable Sub OnScrollChanged(changed As ScrollBars)
        End Sub

        ''' <summary>Shows or hides the bars to fit the content, and keeps the offset in range.</summary>
        Friend Sub UpdateScrollBars()
            If _updating Then Return
            _updating = True
            Try
                AttachBars()
                Dim content = GetContentSize()
                Dim fixedSize = GetFixedSize()
                Dim cw = ClientSize.Width
                Dim ch = ClientSize.Height
                Dim allowH = (_scrollBars And ScrollBars.Horizontal) <> 0
                Dim allowV = (_scrollBars And ScrollBars.Vertical) <> 0
                Dim needH = False
                Dim needV = False
                For i = 0 To 1
                    needH = allowH AndAlso (AlwaysShowBars OrElse content.Width > cw - If(needV, VBar.Width, 0))
                    needV = allowV AndAlso (AlwaysShowBars OrElse content.Height > ch - If(needH, HBar.Height, 0))
                Next
                HBar.Visible = needH
                VBar.Visible = needV
                Dim view = ViewSize
                If needH Then HBar.SetBounds(0, ch - HBar.Height, view.Width, HBar.Height)
                If needV Then VBar.SetBounds(cw - VBar.Width, 0, VBar.Width, view.Height)
                Dim m = MaxOffset()
                If Not allowH Then m.X = 0
                If Not allowV Then m.Y = 0
                Dim n As New Point(Math.Min(_offset.X, m.X), Math.Min(_offset.Y, m.Y))
                Dim changed As ScrollBars = ScrollBars.None
                If n.X <> _offset.X Then changed = changed Or ScrollBars.Horizontal
                If n.Y <> _offset.Y Then changed = changed Or ScrollBars.Vertical
                _offset = n
                Dim pageW = Math.Max(1, view.Width - fixedSize.Width)
                Dim pageH = Math.Max(1, view.Height - fixedSize.Height)
                HBar.Minimum = 0
                HBar.LargeChange = pageW
                HBar.SmallChange = 20
                HBar.Maximum = Math.Max(0, m.X + pageW - 1)
                VBar.Minimum = 0
                VBar.LargeChange = pageH
                VBar.SmallChange = 17
                VBar.Maximum = Math.Max(0, m.Y + pageH - 1)
                SyncBars()
                If changed <> ScrollBars.None Then OnScrollChanged(changed)
            Finally
                _updating = False
            End Try
        End Sub

        Private Sub SyncBars()
            HBar.Value = Math.Max(HBar.Minimum, Math.Min(_offset.X, HBar.Maximum))
            VBar.Value = Math.Max(VBar.Minimum, Math.Min(_offset.Y, VBar.Maximum))
        End Sub

        Private Sub BarScrolled(sender As Object, e As ScrollEventArgs)
            If sender Is HBar Then
                SetOffset(New Point(e.NewValue, _offset.Y))
            Else
                SetOffset(New Point(_offset.X, e.NewValue))
            End If
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            If HBar IsNot Nothing Then UpdateScrollBars()
        End Sub
    End Class

End Namespace
