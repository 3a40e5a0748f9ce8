' A GoView tool that drags the diagram by moving the view's document position while showing a hand
' cursor. Mouse down records the screen origin. Each move with the left or middle button held
' scrolls by the screen distance since the last event and then resets the origin. Mouse up clears
' the view's Scrolling flag. Every handler casts View to AFTDiagram, so the tool must only be
' attached to that view type.
Imports Northwoods.Go

<Serializable()> Public Class RENVEVIAPan
    Inherits GoTool

    Private Origin As New PointF(0, 0)
    Private panDefault As System.Windows.Forms.Cursor
    Private panGrab As System.Windows.Forms.Cursor

    Public Sub New(ByVal view As GoView)
        MyBase.New(view)
        Dim PanDefaultImage As Bitmap = My.Resources.aft16_hand
        Dim PanClosedImage As Bitmap = My.Resources.aft16_handclosed
        ' Pixels of that exact pink in the resource bitmaps become transparent before the icon
        ' handles are taken for the cursors.
        PanDefaultImage.MakeTransparent(Color.FromArgb(255, 174, 201))
        PanClosedImage.MakeTransparent(Color.FromArgb(255, 174, 201))

        Me.panDefault = New Cursor(PanDefaultImage.GetHicon)
        Me.panGrab = New Cursor(PanClosedImage.GetHicon)
    End Sub
    Public Overloads Overrides Sub Start()
        View.Cursor = Me.panGrab
        MyBase.Start()
    End Sub
    Public Overloads Overrides Sub [Stop]()

    End Sub


    Public Overloads Overrides Sub DoMouseDown()
        Origin = New PointF(LastInput.MouseEventArgs.X, LastInput.MouseEventArgs.Y)
        View.Cursor = Me.panGrab
        CType(View, AFTDiagram).Scrolling = True
        MyBase.DoMouseDown()
    End Sub
    Public Overloads Overrides Sub DoMouseMove()
        If LastInput.MouseEventArgs.Button = System.Windows.Forms.MouseButtons.Left Or LastInput.MouseEventArgs.Button = System.Windows.Forms.MouseButtons.Middle Then
            View.Cursor = Me.panGrab
            ' An origin of (0,0) is treated as unset, so the first move only records a position
            ' and scrolls by zero.
            If Origin.X = 0 And Origin.Y = 0 Then
                Origin = New PointF(LastInput.MouseEventArgs.X, LastInput.MouseEventArgs.Y)
            End If
            Dim newpoint As PointF
            newpoint = New PointF(LastInput.MouseEventArgs.X - Origin.X, LastInput.MouseEventArgs.Y - Origin.Y)
            ' The screen delta is divided by DocScale to get document units. Example: a 20 px move
            ' right at scale 2 lowers DocPosition.X by 10, so the content follows the pointer.
            View.DocPosition = New PointF(View.DocPosition.X - newpoint.X / View.DocScale, View.DocPosition.Y - newpoint.Y / View.DocScale)
            Origin = New PointF(LastInput.MouseEventArgs.X, LastInput.MouseEventArgs.Y)
            CType(View, AFTDiagram).Scrolling = True
        End If
        MyBase.DoMouseMove()
    End Sub
    Public Overloads Overrides Sub DoMouseUp()
        CType(View, AFTDiagram).Scrolling = False

    End Sub
End Class
