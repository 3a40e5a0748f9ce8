' Shows a tip bubble with optional numbering and an arrow tinted by the guide settings, fading it
' in and drawing it as a rounded rectangle. ShowTip resets the form, fills in the labels and shows
' it as owned by the guide form. It then starts the fade timer and sizes the form from the
' measured text. Last, it picks the arrow picture box, its image and docking, and places the
' bubble relative to the given point. The paint handler draws the background with the shared
' rounded-rectangle helpers.
Option Explicit On
Imports System.Drawing.Drawing2D
Partial Class GuideDirectionBubble_Form
    ''' <summary>
    ''' Picks which arrow image and picture box ShowTip uses and how the bubble is placed relative
    ''' to the given point.
    ''' </summary>
    Friend Enum pointDirectionEnum
        None
        Up
        Down
        RightBottom
        RightTop
        Left
        LeftBottom
    End Enum

    ''' <summary>
    ''' An index below zero leaves the number label blank; index 3 shows "3.". Height and opacity
    ''' are reset before Show, so the form stays invisible until it is resized to the measured text.
    ''' </summary>
    Friend Sub ShowTip(ByVal index As Integer, ByVal text As String, ByVal loc As Point, ByVal direction As pointDirectionEnum)
        pbRight.Visible = True
        pbLeft.Visible = False
        If Visible Then
            Hide()
        End If
        Height = 1
        lblDesc.ForeColor = ComponentData.GuideSettings.DirectionBubbleTextColor
        Label1.ForeColor = ComponentData.GuideSettings.DirectionBubbleArrowColor
        label3.ForeColor = ComponentData.GuideSettings.DirectionBubbleArrowColor
        lblDesc.Text = text
        If index < 0 Then
            Label1.Text = ""
        Else
            Label1.Text = CStr(index) & "."
        End If
        ' Each tick adds 0.05 to opacity, so about 20 ticks reach full opacity.
        Timer1.Enabled = True
        Timer1.Interval = 5
        Opacity = 0
        Show(Graph.FormGraphGuide)
        Timer1.Start()
        ' The text is measured only after lblDesc.Text is set. For LeftBottom a measured 48 is
        ' raised to 60.
        Dim bubbleHeight As Single = checkheight()
        If bubbleHeight < 60 And direction = pointDirectionEnum.LeftBottom Then bubbleHeight = 60
        SetBounds(Left, Top, Width, CInt(bubbleHeight))
        ' Down puts the bubble's bottom edge at loc.Y. The two Bottom cases put it 26 pixels
        ' lower: with loc.Y 300 and height 80, the top is 246. Left only swaps the image and keeps
        ' the current location.
        Select Case direction
            Case pointDirectionEnum.Down
                pbRight.Image = RENVEVIAJunctionImages.ReplaceColor(My.Resources.guidedownarrowyellow, ComponentData.GuideSettings.DirectionBubbleArrowColor)
                pbRight.Dock = DockStyle.Bottom
                Location = New Point(loc.X, loc.Y - Height)
                Exit Select
            Case pointDirectionEnum.Left
                pbRight.Image = RENVEVIAJunctionImages.ReplaceColor(My.Resources.guideleftarrowyellow, ComponentData.GuideSettings.DirectionBubbleArrowColor)
                Exit Select
            Case pointDirectionEnum.RightBottom
                pbRight.Image = RENVEVIAJunctionImages.ReplaceColor(My.Resources.guiderightarrowyellow, ComponentData.GuideSettings.DirectionBubbleArrowColor)
                pbRight.Dock = DockStyle.Bottom
                Location = New Point(loc.X, loc.Y - Height + 26)
                Exit Select
            Case pointDirectionEnum.LeftBottom
                pbLeft.Image = RENVEVIAJunctionImages.ReplaceColor(My.Resources.guideleftarrowyellow, ComponentData.GuideSettings.DirectionBubbleArrowColor)
                pbLeft.Dock = DockStyle.Bottom
                pbRight.Visible = False
                pbLeft.Visible = True
                Location = New Point(loc.X, loc.Y - Height + 26)
                Exit Select
            Case pointDirectionEnum.RightTop
                pbRight.Image = RENVEVIAJunctionImages.ReplaceColor(My.Resources.guiderightarrowyellow, ComponentData.GuideSettings.DirectionBubbleArrowColor)
                pbRight.Dock = DockStyle.Top
                Location = loc
            Case pointDirectionEnum.None
                pbRight.Visible = False
                Location = loc
        End Select
        ' Forces a repaint so the rounded background matches the new size.
        Invalidate()
    End Sub

    ''' <summary>
    ''' Hides the bubble and gives focus back to the guide form if it is visible, otherwise to the
    ''' main MDI form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles label3.Click
        Hide()
        If Graph.FormGraphGuide.Visible Then
            Graph.FormGraphGuide.Activate()
        Else
            GlobalDeclarations.FORMMDI.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Wraps the text to lblDesc's width with a 1000-pixel height limit, then adds the vertical
    ''' padding and 12. Text 40 pixels high with padding of 2 and 2 gives 56.
    ''' </summary>
    Public Function checkheight() As Single
        Dim gp As New GraphicsPath()
        Dim g As System.Drawing.Graphics = lblDesc.CreateGraphics()
        Dim maxSize As Size = New Size(lblDesc.Width, 1000)
        Return TextRenderer.MeasureText(lblDesc.Text, lblDesc.Font, maxSize, TextFormatFlags.WordBreak).Height + lblDesc.Padding.Top + lblDesc.Padding.Bottom + 12
    End Function

    Private Sub GuideDirectionBubble_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' The clear color stays visible in the corners outside the rounded path.
        e.Graphics.Clear(Color.LavenderBlush)
        Dim fillBrush As New SolidBrush(ComponentData.GuideSettings.DirectionBubbleBackColor)
        Dim myRectangle As Rectangle = ClientRectangle
        ' Shrinking by one pixel keeps the right and bottom edges of the outline inside the client
        ' area.
        myRectangle.Width -= 1
        myRectangle.Height -= 1
        FillRoundedRectangle(e.Graphics, myRectangle, fillBrush, 5)
        DrawRoundedRectangle(e.Graphics, myRectangle, Pens.Black, 5)
    End Sub

    ''' <summary>
    ''' Throws on a null Graphics. The caller's smoothing mode is saved and restored, so only this
    ''' fill is anti-aliased.
    ''' </summary>
    Friend Shared Sub FillRoundedRectangle(ByVal graphics As System.Drawing.Graphics, ByVal rectangle As Rectangle, ByVal brush As Brush, ByVal radius As Integer)
        If graphics Is Nothing Then Throw New ArgumentNullException("graphics")
        Dim smooth As SmoothingMode = graphics.SmoothingMode
        graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using path As GraphicsPath = RoundedRectangle(rectangle, radius)
            graphics.FillPath(brush, path)
        End Using
        graphics.SmoothingMode = smooth
    End Sub

    ''' <summary>
    ''' d is the corner diameter, so radius 5 gives 10x10 arc boxes. The arcs sweep 90 degrees each,
    ''' clockwise from the top-right, and the path joins each line to the next arc.
    ''' </summary>
    Friend Shared Function RoundedRectangle(ByVal r As Rectangle, ByVal radius As Integer) As GraphicsPath
        Dim path As New GraphicsPath()
        Dim d As Integer = radius * 2
        path.AddLine(r.Left + d, r.Top, r.Right - d, r.Top)
        path.AddArc(Rectangle.FromLTRB(r.Right - d, r.Top, r.Right, r.Top + d), -90, 90)
        path.AddLine(r.Right, r.Top + d, r.Right, r.Bottom - d)
        path.AddArc(Rectangle.FromLTRB(r.Right - d, r.Bottom - d, r.Right, r.Bottom), 0, 90)
        path.AddLine(r.Right - d, r.Bottom, r.Left + d, r.Bottom)
        path.AddArc(Rectangle.FromLTRB(r.Left, r.Bottom - d, r.Left + d, r.Bottom), 90, 90)
        path.AddLine(r.Left, r.Bottom - d, r.Left, r.Top + d)
        path.AddArc(Rectangle.FromLTRB(r.Left, r.Top, r.Left + d, r.Top + d), 180, 90)
        path.CloseFigure()
        Return path
    End Function

    ''' <summary>
    ''' Same save, anti-alias and restore pattern as the fill, so the outline follows the same path.
    ''' </summary>
    Friend Shared Sub DrawRoundedRectangle(ByVal graphics As System.Drawing.Graphics, ByVal rectangle As Rectangle, ByVal pen As Pen, ByVal radius As Integer)
        If graphics Is Nothing Then Throw New ArgumentNullException("graphics")
        Dim smooth As SmoothingMode = graphics.SmoothingMode
        graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using path As GraphicsPath = RoundedRectangle(rectangle, radius)
            graphics.DrawPath(pen, path)
        End Using
        graphics.SmoothingMode = smooth
    End Sub

    ''' <summary>
    ''' Stops the fade once opacity reaches 1, so the timer does not keep running.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If Opacity >= 1 Then
            Timer1.Stop()
        Else
            Opacity += 0.05
        End If
    End Sub

    Private Sub GuideDirectionBubble_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
    End Sub

    ''' <summary>
    ''' Applies the shared fonts once when the form loads.
    ''' </summary>
    Private Sub GuideDirectionBubble_Load(sender As Object, e As EventArgs) Handles Me.Load
        CommonControls.SetFonts(Me)
    End Sub
End Class
