' Shows a floating, square, magnified view of an AFTDiagram beside the cursor. MagnifierShow makes
' the embedded DiagramWS observe the source diagram, copies its selection colors and image
' selections, sizes the form from MagnifierSize, zooms around the last input point and places the
' form near the cursor. The Paint handler marks the source diagram's last input point. Escape
' passes the show/hide toggle back to the owning form, chosen by the diagram's name.
Imports Northwoods.Go

Public Class AFTView_Magnifier_Form

    Friend Enum MagnifierZoomEnum
        Zoom50 = 50
        Zoom100 = 100
        Zoom200 = 200
    End Enum
    Friend Enum MagnifierSizeEnum
        Small
        Medium
        Large
    End Enum

    Friend Property MagnifierVisible As Boolean
    Friend Property MagnifierZoom As MagnifierZoomEnum = MagnifierZoomEnum.Zoom100
    Friend Property MagnifierSize As MagnifierSizeEnum = MagnifierSizeEnum.Medium
    Private DiaLastInput As PointF
    Private DiagramCurrent As AFTDiagram
    Private penOutside As Pen = New Pen(Brushes.Black, 2)

    Friend Sub MagnifierShow(Diagram As AFTDiagram, DiagramLastInput As PointF, CursorLocation As Point)
        DiagramCurrent = Diagram
        Me.DiagramWS.Name = Diagram.Name + "|MAG"
        Me.DiaLastInput = CursorLocation
        Me.DiagramWS.Observed = Diagram

        ' The old selection is cleared first so items from a previously shown diagram do not stay
        ' highlighted.
        Me.DiagramWS.Selection.Clear()
        Me.DiagramWS.PrimarySelectionColor = Diagram.PrimarySelectionColor
        Me.DiagramWS.SecondarySelectionColor = Diagram.SecondarySelectionColor
        ' The no-focus color reuses the primary color, so the highlight looks the same whether or
        ' not the magnifier has focus.
        Me.DiagramWS.NoFocusSelectionColor = Diagram.PrimarySelectionColor

        ' Only AFTDiagramImage items are mirrored into the magnifier's selection.
        For Each Item As GoObject In Diagram.Selection
            If TypeOf Item Is AFTDiagramImage Then
                Me.DiagramWS.Selection.Add(Item)
            End If
        Next

        ' Client size and Edge change together and only when the width differs, so the form stays
        ' square; Medium gives 300 by 300.
        Select Case Me.MagnifierSize
            Case MagnifierSizeEnum.Large
                If Me.ClientSize.Width <> 400 Then
                    Me.ClientSize = New Size(400, 400)
                    Me.DiagramWS.Edge = 400
                End If
            Case MagnifierSizeEnum.Medium
                If Me.ClientSize.Width <> 300 Then
                    Me.ClientSize = New Size(300, 300)
                    Me.DiagramWS.Edge = 300
                End If
            Case MagnifierSizeEnum.Small
                If Me.ClientSize.Width <> 200 Then
                    Me.ClientSize = New Size(200, 200)
                    Me.DiagramWS.Edge = 200
                End If
        End Select

        If Me.Visible = True Then
        Else
            Me.Visible = True
        End If

        ' The enum value is a percentage, so Zoom200 scales by 2.0 and Zoom50 by 0.5, centered on
        ' the given input point.
        Me.DiagramWS.RescaleWithCenter(MagnifierZoom / 100, DiagramLastInput)

        ' Uses diagram client coordinates 10 pixels right of the cursor and one form height above
        ' it: cursor (100, 50) with height 320 gives (110, -270) before conversion to the screen.
        Dim lMagnifierPosition As New Point(CursorLocation.X + 10, CursorLocation.Y - Me.Height)
        lMagnifierPosition = Diagram.PointToScreen(lMagnifierPosition)
        ' Only the top edge is clamped, so the form cannot go above the screen.
        If lMagnifierPosition.Y < 0 Then
            lMagnifierPosition = New Point(lMagnifierPosition.X, 0)
        End If
        Me.Location = lMagnifierPosition
    End Sub
    Friend Sub MagnifierHide()
        Me.Hide()
    End Sub


    Private Sub WrkspaceMagnifierZoom_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Maps the source diagram's last input point into magnifier view coordinates and draws a 4 by
    ''' 4 cursor marker there.
    ''' </summary>
    Private Sub DiagramMagnifier_Paint(sender As Object, e As PaintEventArgs) Handles DiagramWS.Paint
        Dim selPt As Point = Me.DiagramWS.ConvertDocToView(DiagramCurrent.LastInput.DocPoint)
        Dim rect As New Rectangle(selPt.X, selPt.Y, 4, 4)

        FORMWorkspace.DiagramWS.Cursor.Draw(e.Graphics, rect)
    End Sub
    Private Sub DiagramWS_Click(sender As System.Object, e As System.EventArgs) Handles DiagramWS.Click
    End Sub
    Private Sub WrkspaceMagnifier_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            If DiagramCurrent.Name = "DiagramWS" Then
                If MagnifierVisible = True Then
                    FORMWorkspace.MagnifierShowOrHide()
                End If
            Else
                If MagnifierVisible = True Then
                    FORMVisual.MagnifierShowOrHide()
                End If
            End If
        End If
    End Sub
    Private Sub WrkspaceMagnifier_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call CommonControls.SetFonts(Me)
    End Sub
End Class
