' Builds a floating preview of a pending paste: the constructor renders the current selection into
' a gray silhouette bitmap covering the selection plus a grid-aligned margin, and adds Paste and
' Cancel buttons as child objects. A 500 ms timer repeatedly reruns CheckIntersections, flips the
' switch field and invalidates the views, so the outline blinks green when the area is clear and
' orange-red when a junction overlaps a copied image. SetPosition moves the node to the mouse or
' to OriginalLocation while the clipboard text still equals clipstring. TryPaste pastes at once
' when nothing else touches the preview; otherwise it shows the preview and waits for the buttons.
Imports Northwoods.Go

Friend Class RENVEVIAView_PrePaste : Inherits GoNode
    Private timer As New Timer
    ''' <summary>
    ''' ColorCurrent is the only color Paint uses; CheckIntersections sets it to ColorOK or ColorBad
    ''' on every timer tick.
    ''' </summary>
    Private ColorOK As Color = Color.LightGreen, ColorBad As Color = Color.OrangeRed, ColorCurrent As Color = Color.LightGreen
    ''' <summary>
    ''' One hidden rectangle per diagram image in the selection, in coordinates local to this node;
    ''' they are used only for the overlap test in CheckIntersections.
    ''' </summary>
    Private Boxes As New List(Of GoRectangle)
    Private RENVEVIAView As AFTDiagram
    ''' <summary>
    ''' Distance from the selection's top-left back to the preview's top-left, i.e. the margin
    ''' included in the captured bitmap.
    ''' </summary>
    Friend DeltaX, DeltaY As Single
    ''' <summary>
    ''' One sixteenth of a grid cell width; the bitmap and the boxes are both shifted up by this
    ''' amount so they stay aligned with each other.
    ''' </summary>
    Friend adjust As Single
    Private WithEvents btnOK As GoButton
    Private WithEvents btnCancel As GoButton
    Friend Property Offset As ProcessClipStrOffsetEnum
    Friend Property OriginalLocation As PointF
    Friend Property clipstring As String
    Friend Property DupSpecial As Boolean
    Friend Property DupIncrement As Integer
    Friend Property DupFailed As Boolean = False
    Public Sub New(Selection As GoSelection)
        Dim img As New GoImage
        Selectable = True : Movable = True : Resizable = False : Me.PickableBackground = True : Me.SkipsUndoManager = True : Me.Printable = False

        RENVEVIAView = DirectCast(Selection.View, AFTDiagram)
        ' Bounds are recomputed first so AFTBoundsSelectedAll reflects the current selection.
        RENVEVIAView.AFTBoundsCompute(True)
        Dim fullbounds As AFTBounds = RENVEVIAView.AFTBoundsSelectedAll

        adjust = Selection.View.GridCellSize.Width / 16
        ' In isometric mode a reference point is taken from the first pipe's first stroke point,
        ' or from the first image or annotation center, whichever comes first in the selection.
        If ComponentData.WorkspacePref.PipeDrawMode = ComponentData.PipeDrawModeEnum.Isometric Then

            Dim srcpt As PointF, foundpipe As Boolean = False
            For Each thing In Selection
                If TypeOf thing Is AFTView_Pipe Then
                    srcpt = DirectCast(DirectCast(thing, AFTView_Pipe).RealLink, GoStroke).GetPoint(0)
                    foundpipe = True
                    Exit For
                ElseIf TypeOf thing Is AFTDiagramImage Then
                    srcpt = DirectCast(thing, AFTDiagramImage).Center
                    Exit For
                ElseIf TypeOf thing Is AFTView_Annotation Or TypeOf thing Is Graphics.AFTView_GraphAnnotation Then
                    srcpt = DirectCast(thing, AFTView_Annotation).Center
                    Exit For
                End If
            Next
            ' Need to move one grid unit to 'matrix grid'
            Dim SnaptoGridPt = RENVEVIAView.Grid.SnapPoint(New PointF(fullbounds.Left, fullbounds.Top), Nothing, RENVEVIAView)

            ' Both deltas use the cell width. Example with width 20, selection left 93 and snapped
            ' left 100: |7| Mod 20 + 20 = 27. DeltaY adds one and a half cells (30) instead of one
            ' cell.
            DeltaX = Math.Abs(SnaptoGridPt.X - fullbounds.Left) Mod Selection.View.GridCellSize.Width + Selection.View.GridCellSize.Width
            DeltaY = Math.Abs(SnaptoGridPt.Y - fullbounds.Top) Mod Selection.View.GridCellSize.Width + (Selection.View.GridCellSize.Width / 2) * 3

            ' handle pipes on angled lines
            Dim snappedpt As PointF = New PointF(fullbounds.Left - DeltaX, fullbounds.Top - DeltaY)
            ' The reference point is measured from the proposed origin; if that offset is not
            ' already on the grid, the difference from its snapped value is added to both deltas.
            Dim pt = New PointF(srcpt.X - snappedpt.X, srcpt.Y - snappedpt.Y)
            Dim newpt As PointF = RENVEVIAView.Grid.SnapPoint(pt, Nothing, RENVEVIAView)
            If newpt.Equals(pt) Then
            Else
                DeltaX = DeltaX + pt.X - newpt.X
                DeltaY = DeltaY + pt.Y - newpt.Y
            End If

        Else
            ' Example with 20x20 cells and selection left 93: 93 Mod 20 + 20 = 33, so the preview
            ' starts at 60, a multiple of the cell size, with at least one full cell of margin.
            DeltaX = fullbounds.Left Mod Selection.View.GridCellSize.Width + Selection.View.GridCellSize.Width
            DeltaY = fullbounds.Top Mod Selection.View.GridCellSize.Height + Selection.View.GridCellSize.Height
        End If

        ' This stores the selection's top-left, not the preview's; SetPosition moves back here
        ' when Offset is not MousePosition.
        Me.OriginalLocation = New PointF(fullbounds.Left, fullbounds.Top)
        ' The capture rectangle runs from the shifted origin to the selection's right and bottom
        ' edges plus one more cell in each direction.
        Dim rect As New RectangleF(fullbounds.Left - DeltaX, fullbounds.Top - DeltaY, fullbounds.Right - (fullbounds.Left - DeltaX) + Selection.View.GridCellSize.Width, fullbounds.bottom - (fullbounds.Top - DeltaY) + Selection.View.GridCellSize.Height)
        For Each thing In Selection
            ' Pipe labels are hidden only while the bitmap is captured and are shown again right
            ' after.
            If TypeOf thing Is AFTView_Pipe Then DirectCast(thing, AFTView_Pipe).AFTLabel.Visible = False

            ' Outline elem images that extend above copy rect by boxes
            ' Go back and make them invisible during the process
            If TypeOf thing Is AFTDiagramImage Then

                Dim goRect As New GoRectangle
                Dim jctImage As AFTDiagramImage = DirectCast(thing, AFTDiagramImage)
                Dim pt As PointF = jctImage.Center
                goRect.BrushColor = Color.Olive
                goRect.AutoRescales = False
                goRect.Size = jctImage.Size
                ' The image center is converted to preview-local coordinates and raised by adjust,
                ' which matches the bitmap's Top of -adjust.
                pt.X = pt.X - rect.Left
                pt.Y = pt.Y - rect.Top - adjust
                goRect.Center = pt
                goRect.Visible = False
                Me.Add(goRect)
                Boxes.Add(goRect)
            End If
        Next
        Dim bmp As Bitmap = Selection.View.GetBitmapFromCollection(Selection, rect, True)

        ' Set pipe labels visible again
        For Each thing In Selection
            If TypeOf thing Is AFTView_Pipe Then DirectCast(thing, AFTView_Pipe).AFTLabel.Visible = True
        Next

        ' The corner pixel's color is taken as the background and made transparent; MakeSilhouette
        ' then paints every other pixel gray.
        bmp.MakeTransparent(bmp.GetPixel(0, 0))
        bmp = MakeSilhouette(bmp, Color.Gray)
        img.Image = bmp
        img.Width = rect.Width
        img.Height = rect.Height
        img.Reshapable = False : img.Resizable = False : img.Selectable = False
        Me.Width = rect.Width
        Me.Height = rect.Height

        Add(img)
        img.Top = -adjust : img.Left = 0

        btnOK = New GoButton
        btnCancel = New GoButton

        btnOK.AutoRescales = True : btnCancel.AutoRescales = True
        btnOK.ResizesRealtime = True : btnCancel.ResizesRealtime = True
        btnOK.Text = " Paste " : btnCancel.Text = " Cancel "

        btnOK.Label.FontSize = 8 : btnCancel.Label.FontSize = 8
        ' Paint reapplies this spacing whenever the OK button's width changes with the font size.
        btnOK.Left = 0 : btnCancel.Left = btnOK.Width + 4  ' spacing without button location offset

        AddHandler btnOK.Action, AddressOf btnOKAction
        AddHandler btnCancel.Action, AddressOf btnCancelAction

        Me.Add(btnOK) : Me.Add(btnCancel)

        timer.Interval = 500
        timer.Start()
        AddHandler timer.Tick, AddressOf timerTick
        ' The preview starts hidden; TryPaste makes it visible when the paste cannot go ahead
        ' immediately.
        Visible = False
    End Sub
    ''' <summary>
    ''' Returns True after pasting immediately; otherwise it shows the preview, restarts the
    ''' blinking timer and returns False, leaving the decision to the buttons.
    ''' </summary>
    Public Function TryPaste() As Boolean
        Dim PickList As GoCollection = RENVEVIAView.PickObjectsInRectangle(True, False, Bounds, GoPickInRectangleStyle.GoPickTouchesRect, Nothing, 10000)
        If PickList.Count = 1 Then
            ' The PreBox object itself is the  only object picked up.
            ' So nothing outside of the copied rect is getting in the way
            Paste()
            Return True
        Else
            Visible = True
            timer.Start()
            Return False
        End If
    End Function
    Friend Sub SetPosition()
        ' If the clipboard text has changed since this preview was built, it is hidden and not
        ' moved.
        If Not clipstring = Clipboard.GetText Then
            Visible = False
            Return
        End If

        ' The node is placed at the last mouse point or at OriginalLocation. It is then moved to
        ' the visible area's top-left if it falls outside, and finally snapped to the grid when
        ' snapping is on.
        Select Case Offset
            Case ProcessClipStrOffsetEnum.MousePosition
                Dim input As GoInputEventArgs = RENVEVIAView.LastInput
                Dim newLoc As PointF = input.DocPoint
                DoMove(RENVEVIAView, Location, newLoc)

            Case Else
                DoMove(RENVEVIAView, Location, OriginalLocation)
        End Select

        Dim drawingBounds As RectangleF = RENVEVIAView.ConvertViewToDoc(RENVEVIAView.Bounds)
        If Not drawingBounds.Contains(Location) Then DoMove(RENVEVIAView, Location, drawingBounds.Location)

        If RENVEVIAView.AFTSnapToGrid Then
            DoMove(RENVEVIAView, Location, RENVEVIAView.Grid.SnapPoint(Location, Me, RENVEVIAView))
        End If

    End Sub
    ''' <summary>
    ''' Paste fires only while ActionEnabled is True, which CheckIntersections clears whenever there
    ''' is an overlap.
    ''' </summary>
    Public Sub btnOKAction(o As Object, e As GoInputEventArgs)
        Paste()
    End Sub
    Public Sub Paste()
        ' Pre-paste mode is left before the paste runs, and junction-label refreshes are
        ' suppressed only for the duration of WorkspacePasteCopy.
        GlobalDeclarations.FORMMDI.SetForPrePaste(False)

        Workspace_Layers_Module.PreventJctLabelAlignWorkspaceRefresh = True
        WorkspacePasteCopy(RENVEVIAView, ProcessClipStrOffsetEnum.PrePasteLocation, 0)
        Workspace_Layers_Module.PreventJctLabelAlignWorkspaceRefresh = False

        Visible = False
        timer.Stop()
    End Sub
    ''' <summary>
    ''' Besides hiding the preview, Cancel resets the duplicate-special state (the copy-layer-style
    ''' flag and both tag maps), which Paste does not touch.
    ''' </summary>
    Public Sub btnCancelAction(o As Object, e As GoInputEventArgs)
        GlobalDeclarations.FORMMDI.SetForPrePaste(False)
        DuplicateSpecial_CopyLayerStyle = False
        DuplicateSpecialPipes_SourceTagsByNewTags.Clear()
        DuplicateSpecialJcts_SourceTagsByNewTags.Clear()
        Visible = False
        timer.Stop()
    End Sub

    ''' <summary>
    ''' Left empty so no resize or selection handles are drawn around the preview.
    ''' </summary>
    Public Overrides Sub AddSelectionHandles(sel As GoSelection, selectedObj As GoObject)
    End Sub

    ' Do intersections involving boxes (jcts)
    Public Sub CheckIntersections()
        ' The result is marked bad if any junction touching the preview has an image that
        ' intersects any box. Bad disables the Paste action, grays its label and switches the
        ' outline to ColorBad; otherwise all three are restored.
        Dim bad As Boolean
        Dim PickList As GoCollection = RENVEVIAView.PickObjectsInRectangle(True, True, Bounds, GoPickInRectangleStyle.GoPickTouchesRect, Nothing, 10000)
        For Each obj In PickList
            If TypeOf obj Is AFTView_Junction Then
                Dim r As RectangleF
                For Each Box In Boxes
                    ' Use box.bounds rather than bounds, because of bounds call years ago in RENVEVIABoundsCompute()
                    ' caused by jctimage & label, resulted in distortion in Jct

                    r = New RectangleF(Box.Bounds.X + Left, Box.Bounds.Y + Top, Box.Bounds.Width, Box.Bounds.Height)
                    r = Box.Bounds


                    If r.IntersectsWith(DirectCast(obj, AFTView_Junction).Image.Bounds) Then
                        bad = True : Exit For
                    End If
                Next
            End If
        Next
        If bad Then
            ColorCurrent = ColorBad
            btnOK.ActionEnabled = False
            btnOK.Label.TextColor = Color.Gray
        Else
            ColorCurrent = ColorOK
            btnOK.ActionEnabled = True
            btnOK.Label.TextColor = Color.Black
        End If
    End Sub

    Public Overrides Sub Paint(g As System.Drawing.Graphics, view As GoView)
        If Document IsNot Nothing Then
            ' Dividing by DocScale keeps the buttons a constant size on screen; at DocScale 2 the
            ' font becomes 4.
            If btnOK.Label.FontSize <> 8 / view.DocScale Then btnOK.Label.FontSize = 8 / view.DocScale
            If btnCancel.Label.FontSize <> 8 / view.DocScale Then btnCancel.Label.FontSize = 8 / view.DocScale
            If btnCancel.Left <> btnOK.Left + btnOK.Width + 4 Then
                btnCancel.Left = btnOK.Left + btnOK.Width + 4
            End If
        End If

        ' The switch field alternates a 4-2 dash with a 20% hatch and a 2-2 dash with a 25% hatch,
        ' which produces the blinking on each tick.
        Dim pen As New Pen(ColorCurrent)
        pen.DashStyle = Drawing2D.DashStyle.Custom
        If switch = True Then
            pen.DashPattern = New Single() {4, 2}
        Else
            pen.DashPattern = New Single() {2, 2}
        End If
        pen.Width = 2
        g.DrawRectangle(pen, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height)
        Dim brush As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent20, ColorCurrent, Color.Transparent)
        Dim brush2 As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent25, ColorCurrent, Color.Transparent)
        If switch = True Then
            g.FillRectangle(brush, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height)
        Else
            g.FillRectangle(brush2, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height)
        End If
        pen.Dispose() : brush.Dispose() : brush2.Dispose()
        MyBase.Paint(g, view)
    End Sub
    ''' <summary>
    ''' Toggled on every timer tick and read only by Paint.
    ''' </summary>
    Dim switch As Boolean
    Sub timerTick(o As Object, e As EventArgs)
        CheckIntersections()
        If switch Then
            switch = False
        Else
            switch = True
        End If
        InvalidateViews()
    End Sub
    ''' <summary>
    ''' Changes bmp in place and returns the same instance; only pixels whose ARGB value is 0 (fully
    ''' transparent black) are left unchanged.
    ''' </summary>
    Public Function MakeSilhouette(bmp As Bitmap, ByVal color As Color) As Bitmap
        Dim argb As Color
        For i As Integer = 0 To bmp.Width - 1
            For j As Integer = 0 To bmp.Height - 1
                argb = bmp.GetPixel(i, j)
                If argb.ToArgb = 0 Then
                    Continue For
                End If
                bmp.SetPixel(i, j, color)
            Next
        Next
        Return bmp
    End Function
End Class
