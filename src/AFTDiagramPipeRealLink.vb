' Draws a pipe link as a polyline with a filled arrowhead near the middle of each segment. When
' the diagram's animation timer runs, it also draws a red dot that moves along the pipe. In
' isometric drawing mode, Paint calls PaintIsoPaths, which uses GetIsoPoints to find candidate
' isometric bend points around the point nearest the mouse, draws them with PaintISOLines and
' stores the chosen one in the SnapPreferred properties. SetPoint keeps segments axis-aligned when
' a point is moved, and during Shift-resizes it stores AFTCornerRectangle for Paint to outline.
' StepPaint advances the offset that Animate reads on the next paint.
Imports System.Math
Imports Northwoods.Go


<System.Serializable()> _
Friend Class AFTDiagramPipeRealLink
    Inherits GoLink

    ''' <summary>
    ''' Offset of the animated dot along the current segment. StepPaint adds 3 to it, and Animate
    ''' resets it to 0 once it reaches the segment length; in closed-pipe style only its value Mod 6
    ''' is used.
    ''' </summary>
    Private mydist As Single

    ''' <summary>
    ''' One brush reused for every arrowhead; Paint sets its colour to the pen colour before each
    ''' draw so the heads match the line.
    ''' </summary>
    Private LinkBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(Color.Gray)
    ''' <summary>
    ''' a and b hold the current segment's ends during Paint; a2 and m2 receive the arrow base
    ''' points from CalculateArrowPoints.
    ''' </summary>
    Private a As PointF
    Private b As PointF
    Private a2 As PointF
    Private m2 As PointF
    ''' <summary>
    ''' Paint draws a filled arrowhead on every segment whenever ToArrow is set, not only at the
    ''' link's end.
    ''' </summary>
    Friend Sub New()
        Me.ToArrow = True
        Me.ToArrowFilled = True
    End Sub
    ''' <summary>
    ''' Bumps the animation offset by 3 units and repaints, so the next Paint call lets Animate
    ''' place the dot further along.
    ''' </summary>
    Friend Sub StepPaint()
        mydist += 3.0
        InvalidateViews()
    End Sub
    ''' <summary>
    ''' Replaces the base drawing. It paints the Shift-resize corner hint, then any isometric
    ''' preview, then each segment with its arrowhead, and the animated dot last so it sits on top
    ''' of the lines.
    ''' </summary>
    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As Northwoods.Go.GoView)

        Dim pathcount As Integer = PointsCount
        ' A link with fewer than two points has no segment to draw.
        If pathcount < 2 Then Return
        ' SetPoint fills this rectangle during a Shift-resize; it is outlined in dashed red only
        ' while Shift is held and the draw style is not isometric.
        If Not AFTCornerRectangle.IsEmpty Then
            If My.Computer.Keyboard.ShiftKeyDown And FORMWorkspace.DiagramWS.AFTPipeDrawStyle <> AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                Dim rectpen As New Pen(Brushes.Red)
                rectpen.Width = 1
                rectpen.DashStyle = Drawing2D.DashStyle.Dash
                rectpen.DashPattern = {5, 5}
                g.DrawRectangle(rectpen, AFTCornerRectangle.X, AFTCornerRectangle.Y, AFTCornerRectangle.Width, AFTCornerRectangle.Height)
                rectpen.Dispose()
            End If
        End If
        ' The isometric preview appears only in isometric style with after-drag snapping, for
        ' links that the AFTDiagram recorded at mouse-down, while the left button is held during a
        ' drag, resize or relink, or in a pipe-drawing mode.
        If FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric And FORMWorkspace.DiagramWS.GridSnapDrag = GoViewSnapStyle.After And Not FORMWorkspace.DiagramWS.SnapToIsometricPoints Then
            If TypeOf view Is AFTDiagram Then
                If CType(view, AFTDiagram).AFTMouseDownAFTDiagramPipeRealLinks.Contains(Me) Then
                    If Not CType(view, AFTDiagram).Scrolling And Control.MouseButtons = Windows.Forms.MouseButtons.Left And (TypeOf view.Tool Is GoToolDragging Or TypeOf view.Tool Is GoToolResizing Or TypeOf view.Tool Is GoToolRelinking Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe) Then
                        If FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe Then
                            ' In the pipe-drawing modes the preview is painted only while the pipe
                            ' still has exactly two points.
                            If Me.PointsCount > 2 Then

                            Else
                                PaintIsoPaths(g)
                            End If
                        Else
                            PaintIsoPaths(g)
                        End If
                    End If
                End If
            End If
        End If

        ' Each pass draws the segment from point xx to point xx+1.
        Dim xx As Integer = 0
        While xx < pathcount - 1
            a = Me.GetPoint(xx)
            b = Me.GetPoint(xx + 1)

            g.DrawLine(Pen, a, b)

            If Me.ToArrow Then
                ' The arrow points put the arrowhead's tip just past the segment's midpoint, and
                ' CalculateArrowhead writes the outline into the shared myPoly buffer.
                CalculateArrowPoints(xx, xx + 1, a2, m2)
                CalculateArrowhead(a2, m2, True, myPoly)
                ' Segments no longer than the arrow length get no arrowhead, although myPoly is
                ' still recalculated for them.
                If Distance(a, b) > ToArrowLength Then
                    LinkBrush.Color = Pen.Color
                    DrawArrowhead(g, view, Pen, LinkBrush, True, 0, 0, myPoly)
                End If
            End If


            ' Advances xx by one; the result of Math.Max is not used.
            Math.Max(System.Threading.Interlocked.Increment(xx), xx - 1)
        End While

        ' The dot is drawn only while the diagram's animation timer is enabled.
        If TypeOf view Is AFTDiagram Then
            If CType(view, AFTDiagram).TimerAnimate.Enabled Then
                Animate(g)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Holds the isometric candidate point that PaintIsoPaths picked last.
    ''' </summary>
    Dim _SnapPreferredPointValue As PointF
    Friend Property SnapPreferredPointValue As PointF
        Get
            Return _SnapPreferredPointValue
        End Get
        Set(value As PointF)
            _SnapPreferredPointValue = value
        End Set
    End Property
    ''' <summary>
    ''' Stays -1 until PaintIsoPaths runs. It is then set to the point index just after the start of
    ''' the previewed segment, or to the index of the middle point of the previewed triple.
    ''' </summary>
    Dim _SnapPreferredPointIndex As Integer = -1
    Friend Property SnapPreferredPointIndex As Integer
        Get
            Return _SnapPreferredPointIndex
        End Get
        Set(value As Integer)
            _SnapPreferredPointIndex = value
        End Set
    End Property
    ''' <summary>
    ''' PaintIsoPaths clears this on every call and sets it only in the Alt + drag/relink branch.
    ''' </summary>
    Dim _SnapPreferredForceInsert As Boolean
    Friend Property SnapPreferredForceInsert As Boolean
        Get
            Return _SnapPreferredForceInsert
        End Get
        Set(value As Boolean)
            _SnapPreferredForceInsert = value
        End Set
    End Property
    ''' <summary>
    ''' Index of the segment the animated dot is on; Animate wraps it to 0 after the last segment.
    ''' </summary>
    Private myseg As Integer
    ''' <summary>
    ''' Finds the link point nearest the mouse and chooses either one segment or a run of three
    ''' points around it. GetIsoPoints then supplies candidate isometric corners between the chosen
    ''' ends. FORMWorkspace.ISOPointIndex may override the nearest candidate, and the result is
    ''' drawn and recorded in the SnapPreferred properties.
    ''' </summary>
    Public Sub PaintIsoPaths(g As System.Drawing.Graphics)

        Dim ls = Me
        Dim myNearestPointIndex As Integer
        Dim ptClosestPerpendicular, ptClosestIso As PointF

        Dim mygrid = CType(FORMWorkspace.DiagramWS.Grid, AFTViewGrid)

        mygrid.InvalidateViews()

        Dim mousept = FORMWorkspace.DiagramWS.LastInput.DocPoint
        Dim mindist = Single.MaxValue
        Dim Dist1 As Single = 0.0F
        ' Linear scan; with the strict < a tie keeps the lower index.
        For i = 0 To Me.PointsCount - 1
            Dist1 = AFTDiagramPipeRealLink.Distance(mousept, Me.GetPoint(i))
            If Dist1 < mindist Then
                mindist = Dist1
                myNearestPointIndex = i
            End If
        Next
        SnapPreferredForceInsert = False
        ' Single-segment mode applies to two-point links, or while Alt is held during a drag or
        ' relink.
        If ls.PointsCount = 2 Or (My.Computer.Keyboard.AltKeyDown And (TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolDragging Or TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolRelinking)) Then
            If My.Computer.Keyboard.AltKeyDown And (TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolDragging Or TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolRelinking) Then
                ' With Alt held, a nearest point at the last index selects the last segment, and
                ' any other nearest point selects the first. For example, with 5 points, nearest 4
                ' gives segment 3–4 and nearest 2 gives segment 0–1.
                If myNearestPointIndex = Me.PointsCount - 1 Then
                    myNearestPointIndex = Me.PointsCount - 2
                Else
                    myNearestPointIndex = 0
                End If
                SnapPreferredForceInsert = True
            Else
                myNearestPointIndex = 0
            End If

            Dim pt1 = Me.GetPoint(myNearestPointIndex)
            Dim pt2 = Me.GetPoint(myNearestPointIndex + 1)

            ' The first call, without graphics, picks the closest candidate using the L-corner
            ' (pt1.X, pt2.Y) as the middle. That candidate becomes the middle point for the second
            ' call, which draws the debug labels.
            AFTDiagramPipeRealLink.GetIsoPoints(pt1, pt2, New PointF(pt1.X, pt2.Y), ptClosestPerpendicular)
            Dim pm As PointF = ptClosestPerpendicular
            Dim ISOPoints As List(Of PointF) = AFTDiagramPipeRealLink.GetIsoPoints(pt1, pt2, pm, ptClosestPerpendicular, g)
            ' A non-negative ISOPointIndex cycles through the candidates by Mod; for example, 5
            ' with 3 candidates selects index 2.
            If FORMWorkspace.ISOPointIndex > -1 Then ptClosestPerpendicular = ISOPoints(FORMWorkspace.ISOPointIndex Mod ISOPoints.Count)
            Me.PaintISOLines(g, mygrid.GetIsoGridPoint(pt1), mygrid.GetIsoGridPoint(pt2), ISOPoints, ptClosestPerpendicular)
            SnapPreferredPointValue = ptClosestPerpendicular
            Me.SnapPreferredPointIndex = myNearestPointIndex + 1
        Else
            ' Shifts the index so the three points end at it: nearest 0 uses points 0,1,2, nearest
            ' last uses the last three, and any other nearest i uses i-1, i, i+1. For example,
            ' nearest 3 in a 6-point link uses points 2, 3 and 4.
            If myNearestPointIndex = 0 Then
                myNearestPointIndex = 2
            ElseIf myNearestPointIndex = Me.PointsCount - 1 Then
            Else
                myNearestPointIndex += 1
            End If
            Dim pt1 = Me.GetPoint(myNearestPointIndex - 2)
            Dim pt2 = Me.GetPoint(myNearestPointIndex - 1)
            Dim pt3 = Me.GetPoint(myNearestPointIndex)
            ' When the triple ends at the link's final point and that point is not within 2 units
            ' of an isometric grid point, it is replaced by its grid point.
            If myNearestPointIndex = ls.PointsCount - 1 Then
                If PointCloseToISOPoint(pt3) Then
                Else
                    pt3 = mygrid.GetIsoGridPoint(pt3)
                End If

            End If

            ' Candidates run between the outer points and would replace pt2, so the recorded index
            ' is pt2's index.
            Dim ISOPoints As List(Of PointF) = AFTDiagramPipeRealLink.GetIsoPoints(pt1, pt3, pt2, ptClosestIso, g)
            If FORMWorkspace.ISOPointIndex > -1 Then ptClosestIso = ISOPoints(FORMWorkspace.ISOPointIndex Mod ISOPoints.Count)
            SnapPreferredPointValue = ptClosestIso
            Me.SnapPreferredPointIndex = myNearestPointIndex - 1
            Me.PaintISOLines(g, mygrid.GetIsoGridPoint(pt1), mygrid.GetIsoGridPoint(pt3), ISOPoints, ptClosestIso)

            If PointCloseToISOPoint(pt1) And PointCloseToISOPoint(pt2) And PointCloseToISOPoint(pt3) Then
            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws the preferred candidate as two dashed pink lines to the ends. Other candidates are
    ''' drawn in light green only when Caps Lock is on and EXE_Mode is False. The exact Equals match
    ''' works because prefPt is taken from the same list.
    ''' </summary>
    Public Sub PaintISOLines(ByVal g As System.Drawing.Graphics, ByVal pt1 As System.Drawing.PointF, ByVal pt2 As System.Drawing.PointF, ByVal isopoints As Generic.List(Of System.Drawing.PointF), ByVal prefPt As PointF)
        Dim isoPen As New Pen(Brushes.LightPink)
        isoPen.Width = 2
        isoPen.DashStyle = Drawing2D.DashStyle.Dash
        For Each g1 As PointF In isopoints
            If g1.Equals(prefPt) = True Then
                g.DrawLine(isoPen, pt1, g1)
                g.DrawLine(isoPen, pt2, g1)
            Else
                If g IsNot Nothing And My.Computer.Keyboard.CapsLock And EXE_Mode = False Then
                    g.DrawLine(Pens.LightGreen, pt1, g1)
                    g.DrawLine(Pens.LightGreen, pt2, g1)
                End If
            End If
        Next
        isoPen.Dispose()
    End Sub

    ''' <summary>
    ''' True when both |dx| and |dy| from the nearest isometric grid point are under 2. For example,
    ''' (101.5, 50) against (100, 50) gives True, and (103, 50) gives False.
    ''' </summary>
    Public Function PointCloseToISOPoint(ByVal p As PointF) As Boolean
        Dim gr As AFTViewGrid = CType(FORMWorkspace.DiagramWS.Grid, AFTViewGrid)
        Dim n = gr.GetIsoGridPoint(p)
        If Abs(p.X - n.X) < 2 Then
        Else
            Return False
        End If
        If Abs(p.Y - n.Y) < 2 Then
        Else
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Draws the red dot for the current value of mydist and moves to the next segment once the end
    ''' of the current one is passed.
    ''' </summary>
    Public Sub Animate(ByVal g As System.Drawing.Graphics)
        Dim ls = Me
        ' Also resets an out-of-range index after points have been removed.
        If Not (myseg < ls.PointsCount - 1) Then
            myseg = 0
        End If

        Dim lp1 As PointF = ls.GetPoint(myseg)
        Dim lp2 As PointF = ls.GetPoint(myseg + 1)
        Dim dist As Single
        dist = Math.Sqrt((lp2.X - lp1.X) * (lp2.X - lp1.X) + (lp2.Y - lp1.Y) * (lp2.Y - lp1.Y))
        Dim myptx As Single
        Dim mypty As Single
        myptx = lp2.X
        mypty = lp2.Y
        ' In closed-pipe style the dot shakes near the middle without moving on. With dist = 100,
        ' a remainder of 0 puts it 48.5 units along and a remainder of 5 puts it 46 units along.
        If ls.Pen.DashStyle = ComponentData.WorkspacePref.ClosedPipeStyle Then
            myptx = lp1.X + ((lp2.X - lp1.X) * (((dist - 3.0F) - (mydist Mod 6.0F)) / 2.0F)) / dist
            mypty = lp1.Y + ((lp2.Y - lp1.Y) * (((dist - 3.0F) - (mydist Mod 6.0F)) / 2.0F)) / dist
        Else
            ' Reaching the segment length moves the dot to the next segment; this frame shows it
            ' at lp2. Segments shorter than 1 unit also show it at lp2 and skip the division.
            If mydist >= dist Then
                myseg += 1
                mydist = 0.0F

            ElseIf dist >= 1 Then
                myptx = lp1.X + ((lp2.X - lp1.X) * mydist) / dist
                mypty = lp1.Y + ((lp2.Y - lp1.Y) * mydist) / dist
            End If
        End If

        ' Draws a 7×7 circle placed about 3 units up and left of the point, so it is roughly
        ' centred on it.
        GoShape.DrawEllipse(g, Me.View, Nothing, Brushes.Red, myptx - 3, mypty - 3, 7, 7)

    End Sub

    ''' <summary>
    ''' Like CalculateRoute, ModifyEndPoints, SetPoints, CalculateStroke and OnSelectionDropped,
    ''' this only delegates to GoLink.
    ''' </summary>
    Protected Overrides Function AdjustPoints(ByVal startIndex As Integer, ByVal newFromPoint As PointF, ByVal endIndex As Integer, ByVal newToPoint As PointF) As Boolean

        Return MyBase.AdjustPoints(startIndex, newFromPoint, endIndex, newToPoint)
    End Function

    Public Overrides Sub CalculateRoute()
        MyBase.CalculateRoute()
    End Sub
    Protected Overrides Function ModifyEndPoints(ByVal startIndex As Integer, ByVal newFromPoint As PointF, ByVal endIndex As Integer, ByVal newToPoint As PointF) As Boolean


        Return MyBase.ModifyEndPoints(startIndex, newFromPoint, endIndex, newToPoint)
    End Function

    Public Overrides Sub SetPoints(ByVal points() As PointF)

        MyBase.SetPoints(points)
    End Sub
    ''' <summary>
    ''' Gives the base handles a 1-unit pen and a cross cursor.
    ''' </summary>
    Public Overrides Sub AddSelectionHandles(ByVal sel As GoSelection, ByVal selectedObj As GoObject)

        MyBase.AddSelectionHandles(sel, selectedObj)

        For Each h As GoHandle In sel.GetHandleEnumerable(Me)
            h.PenWidth = 1
            If h Is Nothing Then Exit For
            h.CursorName = "cross"
        Next
    End Sub

    ''' <summary>
    ''' Any existing handle with this id gets the cross cursor before the base creates the resize
    ''' handle.
    ''' </summary>
    Public Overrides Function CreateResizeHandle(ByVal handleid As Integer) As IGoHandle
        Dim h As GoHandle = TryCast(FORMWorkspace.DiagramWS.Selection.FindHandleByID(Me, handleid), GoHandle)
        If h IsNot Nothing Then
            h.CursorName = "cross"
        End If
        Return MyBase.CreateResizeHandle(handleid)
    End Function

    ''' <summary>
    ''' Returns p unchanged unless another point (not index i) equals it exactly; in that case p is
    ''' shifted right by one grid cell. For example, with a cell width of 10, (50,20) becomes
    ''' (60,20). The shifted point is not checked again, and any exception returns p.
    ''' </summary>
    Public Function CheckPoint(i As Integer, p As PointF) As PointF
        Dim pnew As PointF
        Try
            For ii = 0 To Me.PointsCount - 1
                If i = ii Then Continue For
                Dim pcheck As PointF = Me.GetPoint(ii)
                If pcheck = p Then
                    pnew = New PointF(p.X + FORMWorkspace.DiagramWS.GridCellSize.Width, p.Y)
                    Return pnew
                End If
            Next
            Return p
        Catch ex As Exception
            Return p
        End Try
    End Function
    ''' <summary>
    ''' Empty by default; a Shift-resize in SetPoint sets it to the rectangle spanned by the dragged
    ''' point's neighbours.
    ''' </summary>
    Dim _AFTCornerRectangle As RectangleF = RectangleF.Empty
    Friend Property AFTCornerRectangle As System.Drawing.RectangleF
        Get
            Return _AFTCornerRectangle
        End Get
        Set(value As System.Drawing.RectangleF)
            _AFTCornerRectangle = value
        End Set
    End Property
    ''' <summary>
    ''' Intercepts point moves so that pipes stay orthogonal; each early Exit Sub marks a rule that
    ''' has fully handled the move.
    ''' </summary>
    Public Overrides Sub SetPoint(ByVal i As Integer, ByVal p As PointF)

        ' The point's position before the move. The rules below compare it with a neighbour to
        ' tell whether the adjoining segment was vertical (same X) or horizontal.
        Dim pold As PointF = Me.GetPoint(i)
        Dim ParentLink As AFTView_Pipe = CType(Me.Parent, AFTView_Pipe)
        ' A link outside a document or without a pipe is moved directly, and any exception is
        ' ignored.
        If Me.Document Is Nothing Or ParentLink.AFTPipe Is Nothing Then
            Try
                MyBase.SetPoint(i, p)
            Catch ex As Exception

            End Try

            Exit Sub
        End If
        If Me.Document.Name.Trim() = "" Then
            MyBase.SetPoint(i, p)
            Exit Sub
        End If
        If ParentLink.AFTPipe.NoSnap Then
            MyBase.SetPoint(i, p)
            Exit Sub
        Else
            ' A Shift-resize of an interior point snaps it to the nearer L-corner of its two
            ' neighbours. For example, with neighbours (0,0) and (100,50), p = (90,10) is about
            ' 98.5 from (0,50) and 14.1 from (100,0), so it becomes (100,0).
            If My.Computer.Keyboard.ShiftKeyDown And FORMWorkspace.DiagramWS.AFTPipeDrawStyle <> AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
                ' Selecting the parent makes the single-selection test below pass for a resize
                ' that began with nothing selected.
                If TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolResizing And FORMWorkspace.DiagramWS.Selection.Count = 0 Then
                    FORMWorkspace.DiagramWS.Selection.Add(Me.Parent)
                End If
                If FORMWorkspace.DiagramWS.Selection.Count = 1 And FORMWorkspace.DiagramWS.Selection.Contains(Me.Parent) Then
                    If TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolResizing Then
                        If i > 0 And i < Me.PointsCount Then
                            Try
                                Dim pt1 = Me.GetPoint(i - 1), pt3 = Me.GetPoint(i + 1)
                                AFTCornerRectangle = AFTDiagram.AFTGetRectangleFrom2Points(pt1, pt3)
                                If AFTDiagramPipeRealLink.Distance(p, New PointF(pt1.X, pt3.Y)) < AFTDiagramPipeRealLink.Distance(p, New PointF(pt3.X, pt1.Y)) Then
                                    MyBase.SetPoint(i, New PointF(pt1.X, pt3.Y))
                                Else
                                    MyBase.SetPoint(i, New PointF(pt3.X, pt1.Y))
                                End If
                            Catch ex As Exception
                                ' If a neighbour cannot be read, the move falls through to the
                                ' general rules below.
                                GoTo skip
                            End Try

                            Exit Sub
skip:
                        End If
                    End If
                End If
            End If
        End If

        ' The neighbour-adjusting rules apply only when the parent sits in a document whose name
        ' converts to 1; in any other document the point is set directly.
        If Me.Parent.IsInDocument And CInt(Me.Document.Name) = 1 Then
            If Me.PointsCount = 2 Then
                MyBase.SetPoint(i, p)

                Exit Sub
            End If
            ' Moving the first point drags point 1 so segment 0–1 stays axis-aligned. For example,
            ' with old (0,0), point 1 at (0,50) and new p (20,5), point 1 becomes (20,50).
            If i = 0 Then
                Dim p2 = Me.GetPoint(1)
                If pold.X = p2.X Then
                    MyBase.SetPoint(1, New PointF(p.X, p2.Y))
                Else
                    MyBase.SetPoint(1, New PointF(p2.X, p.Y))
                End If
                MyBase.SetPoint(i, p)

                Exit Sub
            ElseIf i = Me.PointsCount - 1 Then
                Dim p2 = Me.GetPoint(Me.PointsCount - 2)
                If pold.X = p2.X Then
                    MyBase.SetPoint(Me.PointsCount - 2, New PointF(p.X, p2.Y))
                Else
                    MyBase.SetPoint(Me.PointsCount - 2, New PointF(p2.X, p.Y))
                End If
                MyBase.SetPoint(i, p)

                Exit Sub
            ElseIf i > 0 And i < Me.PointsCount - 1 Then
                MyBase.SetPoint(i, p)
                ' With three points, the middle point snaps to the nearer L-corner of the two
                ' ends.
                If i = 1 And Me.PointsCount = 3 Then
                    Dim pt1 = Me.GetPoint(i - 1), pt3 = Me.GetPoint(i + 1)
                    If AFTDiagramPipeRealLink.Distance(p, New PointF(pt1.X, pt3.Y)) < AFTDiagramPipeRealLink.Distance(p, New PointF(pt3.X, pt1.Y)) Then
                        MyBase.SetPoint(i, New PointF(pt1.X, pt3.Y))
                    Else
                        MyBase.SetPoint(i, New PointF(pt3.X, pt1.Y))
                    End If
                End If
                ' Points 1 and 2 move together so both adjoining segments stay straight. If
                ' segment 1–2 was vertical, both take p.X; otherwise both take p.Y. Point 1 keeps
                ' point 0's other coordinate, so it may not end at p.
                If i = 1 And Me.PointsCount > 3 Then
                    Dim p1 = Me.GetPoint(0), p3 = Me.GetPoint(2)
                    If pold.X = p3.X Then
                        MyBase.SetPoint(2, New PointF(p.X, p3.Y))
                        MyBase.SetPoint(1, New PointF(p.X, p1.Y))
                    Else
                        MyBase.SetPoint(2, New PointF(p3.X, p.Y))
                        MyBase.SetPoint(1, New PointF(p1.X, p.Y))
                    End If
                    Exit Sub
                ElseIf i > 1 And i < Me.PointsCount - 2 And Me.PointsCount > 3 Then
                    Dim p1 = Me.GetPoint(i - 1), p3 = Me.GetPoint(i + 1)
                    If pold.X = p3.X Then
                        MyBase.SetPoint(i + 1, New PointF(p.X, p3.Y))
                        MyBase.SetPoint(i, New PointF(p.X, p1.Y))
                    Else
                        MyBase.SetPoint(i + 1, New PointF(p3.X, p.Y))
                        MyBase.SetPoint(i, New PointF(p1.X, p.Y))
                    End If
                    Exit Sub
                ElseIf i = Me.PointsCount - 2 And Me.PointsCount > 3 Then
                    Dim p1 = Me.GetPoint(Me.PointsCount - 3), p3 = Me.GetPoint(Me.PointsCount - 1)
                    If pold.X = p3.X Then
                    ElseIf pold.Y = p3.Y Then
                        MyBase.SetPoint(Me.PointsCount - 3, New PointF(p.X, p1.Y))
                        MyBase.SetPoint(i, New PointF(p.X, p3.Y))
                    End If
                    Exit Sub
                Else
                End If

            Else
            End If

        Else
            MyBase.SetPoint(i, p)
        End If
    End Sub
    ''' <summary>
    ''' Snaps start and end to isometric grid cells and asks the grid for the intersection points
    ''' between them. It picks the closest one: nearest the mouse during a resize, otherwise the one
    ''' with the smallest sum of distances to both ends. With &lt;= a tie goes to the later
    ''' candidate, and ptClosest is left untouched when the list is empty.
    ''' </summary>
    Friend Shared Function GetIsoPoints(ByVal PointStart As PointF, ByVal PointEnd As PointF, ByVal PointMiddle As PointF, ByRef ptClosest As PointF, Optional ByVal g As System.Drawing.Graphics = Nothing, Optional ByVal HORZandVERT As Boolean = False) As List(Of PointF)
        Dim mygrid = CType(FORMWorkspace.DiagramWS.Grid, AFTViewGrid)
        Dim startcol As Integer
        Dim startrow As Integer
        Dim endcol As Integer
        Dim endrow As Integer
        Dim StartIsoPoint = mygrid.GetIsoGridPoint(PointStart, startcol, startrow)
        Dim EndIsoPoint = mygrid.GetIsoGridPoint(PointEnd, endcol, endrow)
        Dim mylist = mygrid.GetIsoIntersects(StartIsoPoint, EndIsoPoint, startcol, startrow, endcol, endrow, False)
        PointStart = FORMWorkspace.DiagramWS.SnapPoint(PointStart, Nothing)
        PointMiddle = FORMWorkspace.DiagramWS.SnapPoint(PointMiddle, Nothing)
        PointEnd = FORMWorkspace.DiagramWS.SnapPoint(PointEnd, Nothing)
        ' Debug labels of the snapped points appear only with Caps Lock on and EXE_Mode False.
        If g IsNot Nothing And My.Computer.Keyboard.CapsLock And EXE_Mode = False Then
            g.DrawString(PointStart.ToString(), FORMWorkspace.Font, Brushes.Blue, PointStart)
            If PointMiddle.Equals(PointEnd) Or PointMiddle.Equals(PointStart) Then
            Else
                g.DrawString(PointMiddle.ToString(), FORMWorkspace.Font, Brushes.Orange, PointMiddle)
            End If

            g.DrawString(PointEnd.ToString(), FORMWorkspace.Font, Brushes.Red, PointEnd)
        End If

        Dim myclosestDist As Double = Double.MaxValue
        Dim mydist As Double = Double.MaxValue
        Dim minindex As Integer = -1
        For i = 0 To mylist.Count - 1
            If TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolResizing Then
                mydist = Abs(Distance(FORMWorkspace.DiagramWS.LastInput.DocPoint, mylist(i)))

            Else
                mydist = Abs(Distance(PointStart, mylist(i))) + Abs(Distance(PointEnd, mylist(i)))

            End If
            If g IsNot Nothing And My.Computer.Keyboard.CapsLock And EXE_Mode = False Then
                g.DrawString(mylist(i).ToString() & " D:" & CDec(mydist).ToString("N0"), FORMMDI.Font, Brushes.Black, mylist(i))
            End If
            If mydist <= myclosestDist Then
                myclosestDist = mydist
                minindex = i
            End If
        Next
        If minindex >= 0 Then
            ptClosest = mylist(minindex)
        End If
        Return mylist
    End Function

    ''' <summary>
    ''' Straight-line distance between two points.
    ''' </summary>
    Friend Shared Function Distance(ByVal p1 As PointF, ByVal p2 As PointF) As Double
        Return Math.Sqrt((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y))
    End Function

    Friend Shared Function MidPoint(ByVal p1 As PointF, ByVal p2 As PointF) As PointF
        Dim rtn As New PointF((p1.X + p2.X) / 2, (p1.Y + p2.Y) / 2)
        Return rtn
    End Function

    Public Overrides Sub CalculateStroke()
        MyBase.CalculateStroke()
    End Sub

    ''' <summary>
    ''' One four-point buffer shared by every instance; CalculateArrowhead overwrites it for each
    ''' segment before DrawArrowhead reads it.
    ''' </summary>
    Private Shared myPoly() As PointF = New PointF(3) {}
    ''' <summary>
    ''' For a segment longer than the arrow, m2 is placed at fraction rel = arrowlen/(2·dist) + 0.5.
    ''' For example, dist 100 and arrowlen 10 give rel 0.55, so the head spans 45 to 55 and is
    ''' centred on the midpoint. Segments shorter than half the arrow widen recursively to the
    ''' neighbouring points, and lengths in between keep the segment's ends.
    ''' </summary>
    Public Sub CalculateArrowPoints(ByVal i As Integer, ByVal j As Integer, ByRef a2 As PointF, ByRef m2 As PointF)
        Dim p1 As PointF = Me.GetPoint(i)
        Dim p2 As PointF = Me.GetPoint(j)
        a2 = p1
        m2 = p2

        Dim dist As Single = CSng(Math.Sqrt((p1.X - p2.X) * (p1.X - p2.X) + (p1.Y - p2.Y) * (p1.Y - p2.Y)))
        Dim arrowlen As Single = Me.ToArrowLength
        If dist > arrowlen Then
            a2 = p1
            Dim rel As Single = CSng(arrowlen / (dist * 2) + 0.5)
            m2 = New PointF((1 - rel) * p1.X + rel * p2.X, (1 - rel) * p1.Y + rel * p2.Y)
        ElseIf dist < arrowlen / 2 Then
            If i >= 1 AndAlso j <= Me.PointsCount - 2 Then
                CalculateArrowPoints(i - 1, j + 1, a2, m2)
            End If
        End If
    End Sub
    Public Overrides Function OnSelectionDropped(evt As Northwoods.Go.GoObjectEventArgs, view As Northwoods.Go.GoView) As Boolean
        Return MyBase.OnSelectionDropped(evt, view)
    End Function
End Class
