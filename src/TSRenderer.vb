' Paints tool strip buttons whose name starts with "tbc" as a flat fill of their own BackColor,
' and leaves every other button to the professional renderer's default look.
Imports System.Drawing.Drawing2D
Imports System.Drawing

Friend Class TSRenderer
    Inherits ToolStripProfessionalRenderer

    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim item As ToolStripButton = DirectCast(e.Item, ToolStripButton)
        If item IsNot Nothing And item.Name.StartsWith("tbc") Then
            ' Starts at Point.Empty so the rectangle covers the whole button in its own
            ' coordinates.
            Dim rect As Rectangle = New Rectangle(Point.Empty, e.Item.Size)
            Using brush As New SolidBrush(item.BackColor)
                e.Graphics.FillRectangle(brush, rect)
            End Using
        Else
            ' Other buttons get the base renderer's standard background.
            MyBase.OnRenderButtonBackground(e)
        End If
    End Sub

End Class
