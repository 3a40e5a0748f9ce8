' Pans a GoView by dragging. The mouse-down position is stored, and each move with the left or
' middle button shifts the view's DocPosition by the movement since the last event, scaled to
' document units, with a grab-hand cursor shown.
Option Strict On
 Option Explicit On

Imports Northwoods.Go

<Serializable()> _
Public Class DiagramTreePanTool
    Inherits GoTool

    Dim Origin As New PointF(0, 0)
    Dim panDefault As Cursor
    Dim panGrab As Cursor

    ''' <summary>
    ''' Both hand bitmaps have one color made transparent before becoming cursors.
    ''' </summary>
    Sub New(ByVal view As GoView)
        MyBase.New(view)
        Dim aBitmap As Bitmap = My.Resources.aft16_hand
        aBitmap.MakeTransparent(Color.FromArgb(255, 174, 201))
        Dim aBitmap2 As Bitmap = My.Resources.aft16_handclosed
        aBitmap2.MakeTransparent(Color.FromArgb(255, 174, 201))
        panDefault = New Cursor(aBitmap.GetHicon())
        panGrab = New Cursor(aBitmap2.GetHicon())

    End Sub

    Public Overrides Sub Start()
        Me.View.Cursor = panGrab
        MyBase.Start()
    End Sub

    Public Overrides Sub [Stop]()
    End Sub

    Public Overrides Sub DoMouseDown()
        Origin = New PointF(Me.LastInput.MouseEventArgs.X, Me.LastInput.MouseEventArgs.Y)
        Me.View.Cursor = panGrab
        ' The view must be an RENVEVIADiagram, or the cast throws.
        CType(Me.View, AFTDiagram).Scrolling = True
        MyBase.DoMouseDown()
    End Sub

    Public Overrides Sub DoMouseMove()
        If (Me.LastInput.MouseEventArgs.Button = MouseButtons.Left Or _
            Me.LastInput.MouseEventArgs.Button = MouseButtons.Middle) Then
            Me.View.Cursor = panGrab
            ' An origin of (0,0) counts as unset, so the first move then pans by zero.
            If (Origin.X = 0 And Origin.Y = 0) Then
                Origin = New PointF(Me.LastInput.MouseEventArgs.X, Me.LastInput.MouseEventArgs.Y)
            End If

            Dim currentMousePosition As PointF = New PointF(Me.LastInput.MouseEventArgs.X, Me.LastInput.MouseEventArgs.Y)
            Dim dragOffset__1 As PointF = New PointF(currentMousePosition.X - Origin.X, currentMousePosition.Y - Origin.Y)
            ' Screen pixels are divided by DocScale; a 20-pixel drag right at scale 2 lowers
            ' DocPosition.X by 10, so the content follows the mouse.
            Me.View.DocPosition = New PointF(Me.View.DocPosition.X - CSng((dragOffset__1.X / Me.View.DocScale)), Me.View.DocPosition.Y - CSng((dragOffset__1.Y / Me.View.DocScale)))

            ' Resetting the origin makes each move apply only its own step.
            Origin = New PointF(Me.LastInput.MouseEventArgs.X, Me.LastInput.MouseEventArgs.Y)
        End If

        MyBase.DoMouseMove()
    End Sub
End Class
