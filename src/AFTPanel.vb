''' <summary>
''' Panel that paints its own background, bevelled edges and caption, and changes its look while the
''' pointer is over it or over a child control. OnPaintBackground fills the background through
''' PaintPanelBack, as a flat BackColor or as a linear gradient picked by hover state, and then
''' draws the edges with PaintBorders. OnPaint then draws the caption, either aligned horizontally
''' or rotated. MouseOver is the shared hover state: mouse events of the panel and its children set
''' it and call CheckInvalidate, which either swaps BackColor or forces a repaint.
''' </summary>
Public Class AFTPanel
    Inherits Panel

#Region " Properties "
    ''' <summary>
    ''' Frame styles only change line offsets in PaintBorders. PictureFrame shortens the light inner
    ''' lines so they stop at the dark ones. DropShadow moves the right and bottom dark lines in one
    ''' pixel and puts the light lines outside them. FixedSingle leaves every offset at zero.
    ''' </summary>
    Enum FrameStyleEnum
        PictureFrame
        DropShadow
        FixedSingle
    End Enum

    Private mFrameStyle As FrameStyleEnum = FrameStyleEnum.DropShadow
    Private mTextAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private mBorderTop As Boolean = True
    Private mBorderBottom As Boolean = True
    Private mBorderRight As Boolean = True
    Private mBorderLeft As Boolean = True
    Private mOrientation As ToolStripTextDirection = ToolStripTextDirection.Horizontal
    Private mBorderColorDarkOnly As Boolean = False
    Private mTextDirection As ToolStripTextDirection = ToolStripTextDirection.Horizontal
    Private mGradientAngle As Single = 90.0F
    ''' <summary>
    ''' All four gradient colors start as SystemColors.Control, so by default each pair is flat and
    ''' the background is a plain BackColor fill. A gradient only appears once a hover pair or a
    ''' normal pair holds two different colors, or in the designer.
    ''' </summary>
    Private mGradientButtonHoverLight As Color = SystemColors.Control
    Private mGradientButtonHoverDark As Color = SystemColors.Control
    Private mGradientButtonNormalLight As Color = SystemColors.Control
    Private mGradientButtonNormalDark As Color = SystemColors.Control
    ''' <summary>
    ''' Starts as Color.Empty, so PaintBorders darkens the parent's back color for the dark lines
    ''' until a color is set; the light color has a default and is only derived when set to Empty.
    ''' </summary>
    Private mBorderColorDark As Color
    Private mBorderColorLight As Color = SystemColors.Window
    ''' <summary>
    ''' Hover state shared by the mouse handlers, CheckInvalidate and OnPaintBackground, where it
    ''' picks the hover or the normal gradient pair.
    ''' </summary>
    Private MouseOver As Boolean = False

    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(FrameStyleEnum.DropShadow)> Public Property FrameStyle() As FrameStyleEnum
        Get
            Return mFrameStyle
        End Get

        Set(ByVal Value As FrameStyleEnum)
            mFrameStyle = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(ContentAlignment.MiddleLeft)> Public Property TextAlign() As ContentAlignment
        Get
            Return mTextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            mTextAlign = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(ToolStripTextDirection.Horizontal)> Public Property Orientation() As ToolStripTextDirection
        Get
            Return mOrientation
        End Get

        Set(ByVal Value As ToolStripTextDirection)
            ' A short-lived Graphics is used to measure the caption in the current font, since
            ' this setter runs outside any paint.
            Dim g As System.Drawing.Graphics = Me.CreateGraphics()
            Dim sf As SizeF
            sf = g.MeasureString(Me.Text, Me.Font)
            g.Dispose()

            ' Each direction sets text direction, gradient angle and size together. Horizontal
            ' width is the side padding plus twice the measured text width, and height is the
            ' vertical padding plus the text height; both vertical cases swap the axes. For
            ' example, a caption measuring 40 by 12 with zero padding gives 80 by 12 horizontally
            ' and 12 by 80 vertically. CType rounds the Single sums to whole pixels.
            Select Case Value
                ' Inherit is treated as Horizontal, both here and in OnPaint.
                Case ToolStripTextDirection.Horizontal, ToolStripTextDirection.Inherit
                    Me.TextAlign = ContentAlignment.MiddleLeft
                    Me.TextDirection = ToolStripTextDirection.Horizontal
                    Me.GradientAngle = 90
                    Me.Width = CType(Padding.Left + Padding.Right + sf.Width + sf.Width, System.Int32)
                    Me.Height = CType(Padding.Top + Padding.Bottom + sf.Height, System.Int32)
                Case ToolStripTextDirection.Vertical270
                    Me.TextAlign = ContentAlignment.MiddleLeft
                    Me.TextDirection = ToolStripTextDirection.Vertical270
                    ' The gradient angle turns with the text: 90 for horizontal, 0 for Vertical270
                    ' and 180 for Vertical90.
                    Me.GradientAngle = 0
                    Me.Width = CType(Padding.Left + Padding.Right + sf.Height, System.Int32)
                    Me.Height = CType(Padding.Top + Padding.Bottom + sf.Width + _
            sf.Width, System.Int32)
                Case ToolStripTextDirection.Vertical90
                    Me.TextAlign = ContentAlignment.MiddleLeft
                    Me.TextDirection = ToolStripTextDirection.Vertical90
                    Me.GradientAngle = 180
                    Me.Width = CType(Padding.Left + Padding.Right + sf.Height, System.Int32)
                    Me.Height = CType(Padding.Top + Padding.Bottom + sf.Width + _
            sf.Width, System.Int32)
            End Select


            mOrientation = Value
        End Set
    End Property
    <System.ComponentModel.Category("_AFT"), _
System.ComponentModel.DefaultValue(True)> Public Property BorderShowTop() As Boolean
        Get
            Return mBorderTop
        End Get

        Set(ByVal Value As Boolean)
            mBorderTop = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(False)> Public Property BorderColorShowDarkOnly() As Boolean
        Get
            Return mBorderColorDarkOnly
        End Get

        Set(ByVal Value As Boolean)
            mBorderColorDarkOnly = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(True)> Public Property BorderShowBottom() As Boolean
        Get
            Return mBorderBottom
        End Get

        Set(ByVal Value As Boolean)
            mBorderBottom = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(True)> Public Property BorderShowLeft() As Boolean
        Get
            Return mBorderLeft
        End Get

        Set(ByVal Value As Boolean)
            mBorderLeft = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(True)> Public Property BorderShowRight() As Boolean
        Get
            Return mBorderRight
        End Get

        Set(ByVal Value As Boolean)
            mBorderRight = Value
        End Set
    End Property


    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(ToolStripTextDirection.Horizontal)> Public Property TextDirection() As ToolStripTextDirection
        Get
            Return mTextDirection
        End Get

        Set(ByVal Value As ToolStripTextDirection)
            mTextDirection = Value
        End Set
    End Property
    <System.ComponentModel.Category("_AFT"), _
    System.ComponentModel.DefaultValue(90)> Public Property GradientAngle() As Single
        Get
            Return mGradientAngle
        End Get

        Set(ByVal Value As Single)
            ' Angles outside 0 to 360 are replaced rather than rejected, so both 400 and -10 store
            ' 90.
            If Value >= 0.0F And Value <= 360.0F Then
                mGradientAngle = Value
            Else
                mGradientAngle = 90.0F
            End If
        End Set
    End Property

    <System.ComponentModel.Category("_AFT")> Public Property GradientButtonNormalLight() As Color
        Get
            Return mGradientButtonNormalLight
        End Get

        Set(ByVal Value As Color)
            mGradientButtonNormalLight = Value
        End Set
    End Property

#Region "   Properties"
    <System.ComponentModel.Category("_AFT")> Public Property GradientButtonNormalDark() As Color
        Get
            Return mGradientButtonNormalDark
        End Get

        Set(ByVal Value As Color)
            mGradientButtonNormalDark = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT")> Public Property BorderColorLight() As Color
        Get
            Return mBorderColorLight
        End Get

        Set(ByVal Value As Color)
            mBorderColorLight = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT")> Public Property BorderColorDark() As Color
        Get
            Return mBorderColorDark
        End Get

        Set(ByVal Value As Color)
            mBorderColorDark = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT")> Public Property GradientButtonHoverLight() As Color
        Get
            Return mGradientButtonHoverLight
        End Get

        Set(ByVal Value As Color)
            mGradientButtonHoverLight = Value
        End Set
    End Property

    <System.ComponentModel.Category("_AFT")> Public Property GradientButtonHoverDark() As Color
        Get
            Return mGradientButtonHoverDark
        End Get

        Set(ByVal Value As Color)
            mGradientButtonHoverDark = Value
        End Set
    End Property

    ' Caption property holds the panel's caption
    <System.ComponentModel.Category("_AFT")> Public Property Caption() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
            ' Refresh repaints at once, so the new caption shows without waiting for another
            ' invalidation.
            Me.Refresh()
        End Set
    End Property

#End Region

#End Region


    Public Sub New()
        ' Double buffering lets the background, border and caption passes reach the screen as a
        ' single image.
        DoubleBuffered = True

    End Sub

#Region " Paint Defaults "

    ''' <summary>
    ''' The base background paint is not called, because PaintPanelBack clears or fills the area
    ''' itself.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' Draw background and top/left border 
        PaintPanelBack(e, MouseOver)

        ' Draw bottom/right border
        PaintBorders(e)

    End Sub

    ''' <summary>
    ''' Resizing needs a full repaint because the gradient rectangle, the border coordinates and the
    ''' text position all come from the current size.
    ''' </summary>
    Private Sub IVResize(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Resize
        ' Make sure the control is repainted
        Invalidate()

    End Sub

    ''' <summary>
    ''' Text is drawn after the base paint so that it lies over the background and borders.
    ''' Horizontal and Inherit go to PaintText, and any other direction goes to PaintTextUpOrDown.
    ''' Exceptions from either are caught and dropped, so a failed text draw leaves the panel
    ''' without a caption instead of ending the paint.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            If mTextDirection = ToolStripTextDirection.Horizontal Or mTextDirection = ToolStripTextDirection.Inherit Then
                PaintText(e)
            Else
                PaintTextUpOrDown(e)
            End If

        Catch f As Exception

        End Try
    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        'Add mouse event handlers
        MyBase.OnControlAdded(e)
        ' The panel gets MouseLeave when the pointer moves onto a child, so these handlers put the
        ' hover state back on. Hover is cleared by the panel's own MouseLeave, or by a child's
        ' MouseLeave when the pointer is no longer over the panel.
        AddHandler e.Control.MouseEnter, AddressOf ChildMouseEnter
        AddHandler e.Control.MouseHover, AddressOf ChildMouseHover
        AddHandler e.Control.MouseLeave, AddressOf ChildMouseLeave

    End Sub

    Private Sub ChildMouseLeave(ByVal o As Object, ByVal e As System.EventArgs)
        ' Leaving a child can mean the pointer moved onto the panel itself, so the screen cursor
        ' position is converted to client coordinates and tested against the client area.
        MouseOver = Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition))
        CheckInvalidate()
    End Sub

    Public Sub ChildMouseEnter(ByVal o As Object, ByVal e As System.EventArgs)
        MouseOver = True
        CheckInvalidate()

    End Sub


    Public Sub ChildMouseHover(ByVal o As Object, ByVal e As System.EventArgs)
        MouseOver = True
        CheckInvalidate()
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        MouseOver = True
        CheckInvalidate()
    End Sub

    Protected Overrides Sub OnMouseHover(ByVal e As EventArgs)
        MyBase.OnMouseHover(e)
        MouseOver = True
        CheckInvalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        MouseOver = False
        CheckInvalidate()
    End Sub


    ''' <summary>
    ''' When both gradient pairs are flat, hover is shown by setting BackColor to the hover or
    ''' normal dark color. Setting BackColor repaints the control, and the equality checks skip the
    ''' set when nothing would change. A real gradient needs Invalidate instead, since
    ''' PaintPanelBack draws it from MouseOver at paint time. Unlike PaintPanelBack, this test
    ''' ignores DesignMode.
    ''' </summary>
    Public Sub CheckInvalidate()
        'Crunch through if/then logic to do the rendering
        Dim ghd As Color = GradientButtonHoverDark
        Dim ghl As Color = GradientButtonHoverLight
        Dim gnd As Color = GradientButtonNormalDark
        Dim gnl As Color = GradientButtonNormalLight

        If ghd.Equals(ghl) And gnd.Equals(gnl) Then
            If MouseOver Then
                If ghd.Equals(BackColor) Then
                    'Do nothing
                Else
                    BackColor = ghd
                End If
            Else
                If gnd.Equals(BackColor) Then
                    'Do nothing
                Else
                    BackColor = gnd
                End If
            End If
        Else
            Invalidate() 'complicated
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Draws the caption a quarter turn from horizontal by moving the origin to where the text
    ''' starts and then rotating, so that DrawString at 0,0 runs along the rotated axis. The first
    ''' Select on TextAlign picks the position across the text from its Top, Middle or Bottom row,
    ''' and the second picks the position along the text from its Left, Center or Right column.
    ''' </summary>
    Public Sub PaintTextUpOrDown(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The pen and back brush use Color.Empty, whose alpha is zero, so the outline and fill
        ' below leave the background from OnPaintBackground visible.
        Dim p As New Pen(Color.Empty, 0)
        Dim BackBrush As SolidBrush = New SolidBrush(Color.Empty)
        Dim TextBrush As SolidBrush = New SolidBrush(MyBase.ForeColor)

        'Computes a new boundary to paint in
        Dim x, y, xpos, ypos As Single

        ' Set new size
        x = Me.Size.Width
        y = Me.Size.Height

        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        e.Graphics.SmoothingMode = Drawing.Drawing2D.SmoothingMode.HighQuality
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic


        ' Draw border and panel background
        e.Graphics.DrawRectangle(p, 0, 0, x, y)
        e.Graphics.FillRectangle(BackBrush, 0, 0, x, y)

        'Aligns the string based on alignment
        'Center Text
        Dim szf As SizeF = e.Graphics.MeasureString(Me.Text, Me.Font)
        ' Vertical270 reads bottom to top: the text runs upward from the origin and its height
        ' extends to the right, so xpos is the left edge of the text band and ypos is its bottom.
        ' For a 30 by 100 panel, text measuring 60 by 14 and MiddleCenter, xpos is 15 - 7 = 8 and
        ' ypos is 100 - (100 - 60) / 2 = 80, so the text spans from y 80 up to y 20.
        If TextDirection = ToolStripTextDirection.Vertical270 Then
            xpos = 0
            ypos = y

            ' Position the text horizontally         
            ' Determined from the TextAlign property
            Select Case TextAlign

                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    xpos = ((x / 2) - (szf.Height / 2))

                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    xpos = 0 + Me.Padding.Left

                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    xpos = x - szf.Height - Me.Padding.Right

            End Select

            ' Align the text top, bottom, or center         
            ' Determined from the TextAlign property
            Select Case TextAlign

                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    ypos = ypos - ((ypos - szf.Width) / 2)

                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    ' Right-column alignments put the end of the text near the top: ypos works out
                    ' to the text width plus the top padding.
                    ypos = ypos - (ypos - szf.Width) + Me.Padding.Top

                Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                    ' Left-column alignments start the text at the bottom edge, just above the
                    ' bottom padding.
                    ypos = ypos - Me.Padding.Bottom

            End Select
            e.Graphics.TranslateTransform(xpos, ypos)
            e.Graphics.RotateTransform(270)
            e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, 0, 0)

        Else
            ' From OnPaint this branch means Vertical90, which reads top to bottom: the text runs
            ' downward and its height extends to the left of the origin, so xpos is the right edge
            ' of the text band. With the same 30 by 100 panel, 60 by 14 text and MiddleCenter,
            ' xpos is 15 + 7 = 22 and ypos is (100 - 60) / 2 = 20.
            xpos = 0
            ypos = 0

            ' Position the text horizontally         
            ' Determined from the TextAlign property
            Select Case TextAlign
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    xpos = ((x / 2) + (szf.Height / 2))

                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    xpos = x - Me.Padding.Right

                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                    xpos = szf.Height + Me.Padding.Left

            End Select

            ' Align the text top, bottom, or center         
            ' Determined from the TextAlign property
            Select Case TextAlign

                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    ypos = (y - szf.Width) / 2

                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                    ypos = y - szf.Width

                Case ContentAlignment.BottomLeft, ContentAlignment.MiddleLeft, ContentAlignment.TopLeft
                    ypos = 0 + Me.Padding.Top

            End Select
            e.Graphics.TranslateTransform(xpos, ypos)
            e.Graphics.RotateTransform(90)
            e.Graphics.DrawString(Me.Text, Me.Font, TextBrush, 0, 0, StringFormat.GenericTypographic)


        End If
        p.Dispose()
        BackBrush.Dispose()
        TextBrush.Dispose()

    End Sub
    ''' <summary>
    ''' Fills the background. When both gradient pairs are flat and the panel is not in the
    ''' designer, it clears to BackColor. Otherwise it paints a linear gradient over the whole
    ''' client area, using the hover pair when IsHovering and the normal pair when not.
    ''' </summary>
    Public Sub PaintPanelBack(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal IsHovering As Boolean)
        ' Clipping to the invalidated area keeps Clear and the fill from touching pixels outside
        ' it.
        e.Graphics.SetClip(e.ClipRectangle)

        'Crunch through if/then logic to do the rendering
        Dim ghd As Color = GradientButtonHoverDark
        Dim ghl As Color = GradientButtonHoverLight
        Dim gnd As Color = GradientButtonNormalDark
        Dim gnl As Color = GradientButtonNormalLight

        If ghd.Equals(ghl) And gnd.Equals(gnl) And Not DesignMode Then
            e.Graphics.Clear(BackColor)

        Else
            Dim ctrlRect As Rectangle = ClientRectangle
            Dim br As System.Drawing.Brush

            ' An empty gradient color is replaced for this paint only, using the parent's back
            ' color: the light ends take it as is, the hover dark end darkens it with a 0.25
            ' factor, and the normal dark end uses the ControlPaint default. These reads need the
            ' panel to have a parent.
            If GradientButtonHoverDark.IsEmpty Then ghd = ControlPaint.Dark(Me.Parent.BackColor, 0.25F)
            If GradientButtonHoverLight.IsEmpty Then ghl = Me.Parent.BackColor
            If GradientButtonNormalDark.IsEmpty Then gnd = ControlPaint.Dark(Me.Parent.BackColor)
            If GradientButtonNormalLight.IsEmpty Then gnl = Me.Parent.BackColor

            If IsHovering Then
                ' The gradient runs from the light color at its start to the dark color at its end
                ' along mGradientAngle; an angle of 90 runs top to bottom.
                br = New Drawing2D.LinearGradientBrush(ctrlRect, ghl, ghd, mGradientAngle)
            Else
                br = New Drawing2D.LinearGradientBrush(ctrlRect, gnl, gnd, mGradientAngle)
            End If
            e.Graphics.FillRectangle(br, ctrlRect)
            br.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' Draws the caption horizontally inside the client rectangle shrunk by Padding, using a
    ''' StringFormat built from TextAlign, so long text wraps within that box. For a 200 by 40
    ''' client area with Padding of 5 on every side, the text box is at 5,5 and sized 190 by 30.
    ''' </summary>
    Public Sub PaintText(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim rctClient As Rectangle = Me.ClientRectangle

        e.Graphics.SetClip(e.ClipRectangle)

        Try
            Dim rctText As New Drawing.Rectangle( _
                rctClient.X + Me.Padding.Left, _
                rctClient.Y + Me.Padding.Top, _
                rctClient.Width - Me.Padding.Right - Me.Padding.Left, _
                rctClient.Height - Me.Padding.Bottom - Me.Padding.Top _
                )

            Dim sf As New StringFormat


            'Aligns the string based on alignment
            Select Case mTextAlign
                Case ContentAlignment.BottomCenter
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Far

                Case ContentAlignment.BottomLeft
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Far

                Case ContentAlignment.BottomRight
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Far

                Case ContentAlignment.MiddleCenter
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Center

                Case ContentAlignment.MiddleLeft
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Center

                Case ContentAlignment.MiddleRight
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Center

                Case ContentAlignment.TopCenter
                    sf.Alignment = StringAlignment.Center
                    sf.LineAlignment = StringAlignment.Near

                Case ContentAlignment.TopLeft
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near

                Case ContentAlignment.TopRight
                    sf.Alignment = StringAlignment.Far
                    sf.LineAlignment = StringAlignment.Near
            End Select

            ' Draw the text
            If Me.Text.Length > 0 Then
                Using br As New SolidBrush(Me.ForeColor)
                    e.Graphics.DrawString(Me.Text, Me.Font, br, rctText, sf)
                End Using
            End If
            sf.Dispose()

        Catch exc As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Draws each enabled edge as a dark line on the outermost pixel row or column and, unless
    ''' BorderColorShowDarkOnly is set, a light line one pixel inward; the frame-style offsets then
    ''' move these lines so they meet as a bevel. Exceptions are caught and dropped, so a failed
    ''' border draw does not end the paint.
    ''' </summary>
    Public Sub PaintBorders(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try

            'Control color and size variables
            Dim clrPanelBorderLight As Color
            Dim clrPanelBorderDark As Color

            'Check to see if borderdark is empty
            If mBorderColorDark.IsEmpty Then
                clrPanelBorderDark = ControlPaint.Dark(Me.Parent.BackColor)
            Else
                clrPanelBorderDark = mBorderColorDark
            End If
            If mBorderColorLight.IsEmpty Then
                ' Determine the light border color
                clrPanelBorderLight = ControlPaint.Light(Me.Parent.BackColor)
            Else
                clrPanelBorderLight = mBorderColorLight
            End If

            ' Control and object size variables
            Dim l, t, r, b, w, h As Int32
            Dim rd, bd As Int32

            Dim ppLight As New Pen(clrPanelBorderLight)
            Dim ppDark As New Pen(clrPanelBorderDark)

            'Determine width and height
            w = Me.Width - 1
            h = Me.Height - 1

            ' Sets the border offsets
            l = 0
            t = 0
            r = 0
            b = 0
            rd = 0
            bd = 0

            ' Adjusts the panel end points to adjust for frame type.
            If FrameStyleEnum.PictureFrame = mFrameStyle Then
                ' Sets the left, top, right and, bottom border offsets
                ' for the PictureFrame frame style
                If mBorderLeft Then l = 1
                If mBorderTop Then t = 1
                If mBorderRight Then r = -1
                If mBorderBottom Then b = -1
            ElseIf FrameStyleEnum.DropShadow = mFrameStyle Then
                ' Sets the left, top, right and, bottom border offsets
                ' for the DropShadow frame style
                If mBorderLeft Then l = 1
                If mBorderTop Then t = 1
                If mBorderRight Then rd = -1
                If mBorderBottom Then bd = -1
            End If

            'PENS AND BORDERS
            If mBorderLeft Then
                ' The left and top dark lines always start at corner 0,0; bd and rd only pull
                ' their far ends in to meet the moved bottom and right dark lines.
                e.Graphics.DrawLine(ppDark, 0, 0, 0, h + bd)
                If Not mBorderColorDarkOnly Then e.Graphics.DrawLine(ppLight, 1, t, 1, h + b)
            End If
            If mBorderTop Then
                e.Graphics.DrawLine(ppDark, 0, 0, w + rd, 0)
                If Not mBorderColorDarkOnly Then e.Graphics.DrawLine(ppLight, l, 1, w + r, 1)
            End If
            If mBorderRight Then
                e.Graphics.DrawLine(ppDark, w + rd, 0, w + rd, h + bd)
                If Not mBorderColorDarkOnly Then e.Graphics.DrawLine(ppLight, w - 1 - rd, t, w - 1 - rd, h + b - bd)
            End If
            If mBorderBottom Then
                e.Graphics.DrawLine(ppDark, 0, h + bd, w + rd, h + bd)
                If Not mBorderColorDarkOnly Then e.Graphics.DrawLine(ppLight, l, h - 1 - bd, w + r - rd, h - 1 - bd)
            End If
            ppLight.Dispose()
            ppDark.Dispose()

        Catch exc As Exception

        End Try
    End Sub

End Class
