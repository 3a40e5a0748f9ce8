' Defines small 16-by-16 clickable icons for tree nodes in a Northwoods Go view. The base
' rectangle paints its own brush first and then draws an optional bitmap over it. While the
' pointer is over it, it turns its brush white. Two subclasses differ only in the hand cursor and
' the tooltip text they report.
Imports Northwoods.Go
Imports System.Drawing

Friend Class DiagramTreeNodeImageBase
    Inherits GoRectangle
    Friend Property Background As GoRectangle = New GoRectangle
    Friend Property Image As Bitmap

    Public Sub New()
        Me.Width = 16
        Me.Height = 16

        Background.BrushColor = Color.Transparent
        ' With no pen, only the brush fill and the bitmap are visible, so the icon has no outline.
        MyClass.Pen = Nothing
    End Sub

    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
        MyBase.Paint(g, view)

        If Image IsNot Nothing Then
            ' The bitmap is always scaled to 16 by 16 at the object's top-left corner, whatever
            ' Width and Height are later set to.
            g.DrawImage(Image, Me.Location.X, Me.Location.Y, 16, 16)
        End If
    End Sub

    Public Overrides Function OnEnterLeave(from As GoObject, [to] As GoObject, view As GoView) As Boolean
        ' The hover highlight applies only when there is a bitmap; otherwise the base class
        ' handles the event.
        If Image Is Nothing Then
            Return MyBase.OnEnterLeave(from, [to], view)
        End If

        If [to] Is Me Then
            MyClass.BrushColor = Color.White
        Else
            MyClass.BrushColor = Color.Transparent
        End If

        ' Changing the brush alone does not repaint, so the views are invalidated to show the
        ' highlight change at once.
        MyClass.InvalidateViews()
    End Function

End Class

Friend Class DiagramTreeNodeImageExpandCollapseNodes
    Inherits DiagramTreeNodeImageBase

    Public Sub New()
    End Sub

    Public Overrides Function GetCursorName(ByVal view As GoView) As String
        Return "Hand"
    End Function

    Public Overrides Function GetToolTip(ByVal view As GoView) As String
        Return "Click to show or hide child nodes."
    End Function
End Class

Friend Class DiagramTreeNodeImageDetail
    Inherits DiagramTreeNodeImageBase

    Public Sub New()
    End Sub

    Public Overrides Function GetCursorName(ByVal view As GoView) As String
        Return "Hand"
    End Function

    Public Overrides Function GetToolTip(ByVal view As GoView) As String
        Return "Click to show or hide detail information."
    End Function
End Class

Friend Class DiagramTreeNodeImage
    Inherits GoImage

    Public Sub New()
    End Sub
End Class
