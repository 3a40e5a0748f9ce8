' Pairs a resizable print-area rectangle, drawn with a 4-pixel purple border, with a small "<->"
' text node that sits one unit below the area's bottom-left corner and drags it. Resizing the area
' turns AutoSize off, keeps the area clear of negative coordinates and repositions the handle. It
' sets SetMoveResize around that step so the handle's ComputeMove does not also move the area.
' ConnectedMoveHandle must be assigned before any resize, because ComputeResize uses it.
Imports Northwoods.Go

Public Class RENVEVIAView_PrintArea : Inherits GoNode
    Private RENVEVIAView As AFTDiagram
    Private MoveHandle As MoveHandleObj
    Friend Event LocationChanged(loc As PointF)
    Private MoveResize As Boolean = False
    Friend Property AutoSize As Boolean = True
    Private borderpen As New Pen(Brushes.Purple, 4)
    Public Sub New(V As AFTDiagram)
        RENVEVIAView = V
        Selectable = False : Movable = False
        Resizable = True
        Me.PickableBackground = False : Me.SkipsUndoManager = True : Me.Printable = False
        MyBase.Size = New SizeF(16, 16)
    End Sub

    Public Overrides Sub OnGotSelection(sel As GoSelection)
        MyBase.OnGotSelection(sel)
        ' When the area is part of a multi-selection, it is dropped from that selection.
        If sel.Count > 1 Then sel.Remove(Me) ' Will not work with Shift + click multi-sel : Can't solve it here
    End Sub

    Public Overrides Function ComputeResize(origRect As RectangleF, newPoint As PointF, handle As Integer, min As SizeF, max As SizeF, reshape As Boolean) As RectangleF
        ' Any interactive resize turns off automatic sizing.
        AutoSize = False
        Dim r As RectangleF = MyBase.ComputeResize(origRect, newPoint, handle, min, max, reshape)
        Dim x As Integer = newPoint.X, y As Integer = newPoint.Y

        ' If the resized rectangle would start at a negative x or y, that coordinate of the drag
        ' point is replaced by 4 and the resize is computed again from the first result.
        If r.Location.X < 0 Then x = 4
        If r.Location.Y < 0 Then y = 4
        If x > 0 Or y > 0 Then
            r = MyBase.ComputeResize(r, New PointF(x, y), handle, min, max, reshape)
        End If
        ' The flag makes the handle's ComputeMove skip moving the area, so this assignment only
        ' repositions the handle.
        MoveHandle.SetMoveResize = True
        MoveHandle.Location = New PointF(r.Location.X, r.Location.Y + r.Height + 1)
        MoveHandle.SetMoveResize = False
        Return r
    End Function
    Public Overrides Sub Paint(g As System.Drawing.Graphics, view As GoView)
        g.DrawRectangle(borderpen, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height)
        MyBase.Paint(g, view)

    End Sub
    Property ConnectedMoveHandle As MoveHandleObj
        Get
            Return MoveHandle
        End Get
        Set(value As MoveHandleObj)
            MoveHandle = value
        End Set
    End Property
End Class
Public Class MoveHandleObj : Inherits GoTextNode
    Private MoveResize As Boolean = False
    Private ConnectedArea As RENVEVIAView_PrintArea

    Public Sub New(PrintArea As RENVEVIAView_PrintArea)
        Me.Text = "   <->   "
        Movable = False : Selectable = True : Me.Movable = True : Me.Printable = False
        Label.Printable = False
        MyBase.Size = New SizeF(16, 16)

        Me.ConnectedArea = PrintArea
        ' Starts one unit below the area's bottom-left corner, the same offset used by
        ' ComputeResize and ComputeMove.
        Me.Location = New PointF(ConnectedArea.Location.X, ConnectedArea.Location.Y + ConnectedArea.Height + 1)
    End Sub

    Public Property SetMoveResize
        Get
            Return MoveResize
        End Get
        Set(value)
            MoveResize = value
        End Set
    End Property

    ''' <summary>
    ''' During a normal drag, x is clamped to 4 and the area top is kept at least at 3. Example with
    ''' height 100 and drag Y 50: 50 - 101 &lt; 0, so y becomes 104 and the area top becomes 3. The
    ''' area is moved, and the returned point is always recomputed from the area, keeping the handle
    ''' under its corner.
    ''' </summary>
    Public Overrides Function ComputeMove(origLoc As PointF, newLoc As PointF) As PointF
        If Not MoveResize Then

            Dim x As Integer = newLoc.X, y As Integer = newLoc.Y
            If newLoc.X < 0 Then x = 4
            If newLoc.Y - ConnectedArea.Height - 1 < 0 Then y = 4 + ConnectedArea.Height
            If x > 0 Or y > 0 Then newLoc = New PointF(x, y)
            ConnectedArea.Location = New PointF(newLoc.X, newLoc.Y - ConnectedArea.Height - 1)
        End If

        Dim newarealoc As New PointF(ConnectedArea.Location.X, ConnectedArea.Location.Y + ConnectedArea.Height + 1)
        Return newarealoc
    End Function
End Class
