''' <summary>
''' Round overview of a diagram, used as the workspace magnifier: an overview whose window is a
''' circle of diameter Edge, framed by four rings from BorderColor1 (outermost) to BorderColor4.
''' </summary>
Friend Class ShapedPanel
    Inherits Northwoods.Go.GoOverview

    Private Const RingWidth As Integer = 2

    Private mEdge As Integer = 300
    Private mBorderColor1 As Color = Color.WhiteSmoke
    Private mBorderColor2 As Color = Color.Gainsboro
    Private mBorderColor3 As Color = Color.LightGray
    Private mBorderColor4 As Color = Color.Silver

    ''' <summary>
    ''' Diameter of the circle in pixels; setting it also sizes the control.
    ''' </summary>
    Friend Property Edge As Integer
        Get
            Return mEdge
        End Get
        Set(value As Integer)
            mEdge = Math.Max(RingWidth * 8, value)
            Me.Size = New Size(mEdge, mEdge)
            UpdateShape()
        End Set
    End Property

    Friend Property BorderColor1 As Color
        Get
            Return mBorderColor1
        End Get
        Set(value As Color)
            mBorderColor1 = value
            Invalidate()
        End Set
    End Property

    Friend Property BorderColor2 As Color
        Get
            Return mBorderColor2
        End Get
        Set(value As Color)
            mBorderColor2 = value
            Invalidate()
        End Set
    End Property

    Friend Property BorderColor3 As Color
        Get
            Return mBorderColor3
        End Get
        Set(value As Color)
            mBorderColor3 = value
            Invalidate()
        End Set
    End Property

    Friend Property BorderColor4 As Color
        Get
            Return mBorderColor4
        End Get
        Set(value As Color)
            mBorderColor4 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Clips the control to the circle inscribed in its client area.
    ''' </summary>
    Private Sub UpdateShape()
        Dim d As Integer = Math.Min(ClientSize.Width, ClientSize.Height)
        If d <= 0 Then Exit Sub
        Using path As New Drawing2D.GraphicsPath
            path.AddEllipse(0, 0, d, d)
            Me.Region = New Region(path)
        End Using
        Invalidate()
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        UpdateShape()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim d As Integer = Math.Min(ClientSize.Width, ClientSize.Height)
        Dim colors() As Color = {mBorderColor1, mBorderColor2, mBorderColor3, mBorderColor4}
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        For i As Integer = 0 To colors.Length - 1
            Dim inset As Integer = i * RingWidth + RingWidth \ 2
            Using p As New Pen(colors(i), RingWidth)
                e.Graphics.DrawEllipse(p, inset, inset, d - 2 * inset - 1, d - 2 * inset - 1)
            End Using
        Next
    End Sub

End Class
