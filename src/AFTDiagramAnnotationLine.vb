' Keeps a link attached to a fixed spot on its parent annotation shape. Lockpoint turns a
' ContentAlignment into a point on the parent's bounds, adjusted for each border shape.
' SetInitialLineAlign locks point 1 to the nearest of those spots, and Align reapplies the lock
' whenever lockedalign is set. Point 0 is the free end: while it is dragged with Shift held,
' Changing raises Moving and Paint records the nearest 15 degree point as selectedPoint. Changed
' then moves point 0 there and clears it. Visibility, printing and selection all follow the parent
' annotation.
Imports Northwoods.Go
Imports Northwoods.Go.GoObject
Imports System.Drawing
Imports System.Windows.Forms.MouseButtons
Imports System.Windows.Forms.Control
Imports System.Math

Class AFTDiagramAnnotationLine
    Inherits GoLink
    ''' <summary>
    ''' The owning annotation. Visible and ComputeBounds check it for Nothing, but Lockpoint, DoMove
    ''' and OnGotSelection use it directly.
    ''' </summary>
    Friend parentAnnotation As AFTView_Annotation
    ''' <summary>
    ''' Defaults to TopLeft until SetInitialLineAlign chooses an alignment.
    ''' </summary>
    Private mLockedAlign As ContentAlignment = ContentAlignment.TopLeft
    ''' <summary>
    ''' Set by Changing on subhint 1204, cleared by Changed on 1302 or 1303, and read by Paint to
    ''' decide whether to draw the snap guide.
    ''' </summary>
    Private Moving As Boolean
    ''' <summary>
    ''' Written by Paint and consumed by Changed. PointF.Empty means no snap point is pending.
    ''' </summary>
    Private selectedPoint As PointF
    ''' <summary>
    ''' Set only by SetInitialLineAlign. Until it is set, Align leaves point 1 where it is.
    ''' </summary>
    Private Linelocked As Boolean = False
    ''' <summary>
    ''' The alignment on the parent shape that the line start is locked to.
    ''' </summary>
    Friend Property lockedalign() As ContentAlignment
        Get
            Return mLockedAlign
        End Get
        Set(ByVal value As ContentAlignment)
            ' The stored value must be updated before Align runs, because Align reads lockedalign
            ' back to compute the target point.
            mLockedAlign = value
            Align()
        End Set
    End Property
    ''' <summary>
    ''' Gets the point at the given ContentAlignment
    ''' </summary>
    Default Friend ReadOnly Property Lockpoint(ByVal al As ContentAlignment) As PointF
        Get
            ' All nine ContentAlignment values are handled in each branch below, so origPoint is
            ' always assigned.
            Dim origPoint As PointF
            Dim rect As RectangleF = parentAnnotation.Bounds
            Dim ellipserect As RectangleF = parentAnnotation.Bounds
            ' Shapes not listed here, including Rectangle, keep ellipserect equal to the full
            ' bounds.
            Select Case parentAnnotation.BorderShape
                Case Annotation.AnnotationShapeEnum.Rectangle
                Case Annotation.AnnotationShapeEnum.Ellipse
                    ellipserect = AFTView_Annotation.GetEllipseRectangle(rect.X, rect.Y, rect.Width, rect.Height, parentAnnotation.BorderWidth)
                Case Annotation.AnnotationShapeEnum.RoundedRectangle  ' convert these coords to a rectangle like ellipse
                    ' Insets width/11.5 on each side, so the width shrinks by width/5.75 and stays
                    ' centred. For example, width 115 gives X+10 and width 95.
                    ellipserect = New RectangleF(rect.X + rect.Width / 11.5, rect.Y + rect.Height / 11.5, rect.Width - (rect.Width / 5.75), rect.Height - rect.Height / 5.75)
                Case Annotation.AnnotationShapeEnum.Diamond
                    ' Uses the middle half of the bounds. For example, a rect of (0,0,100,80)
                    ' gives (25,20,50,40), so TopLeft maps to (25,20).
                    ellipserect = New RectangleF(rect.X + rect.Width / 4, rect.Y + rect.Height / 4, rect.Width / 2, rect.Height / 2)
                Case Annotation.AnnotationShapeEnum.Cloud
                    ellipserect = New RectangleF(rect.X + (rect.Width / 11.5), rect.Y + (rect.Height / 11.5), rect.Width - (rect.Width / 5.75), rect.Height - rect.Height / 5.75)
                Case Annotation.AnnotationShapeEnum.Pentagon
                    ' The horizontal inset is symmetric, but the top inset h/4.2 is matched by a
                    ' height cut of the same amount, so the bottom edge stays on rect's bottom.
                    ' For example, 104x84 at the origin gives (20,20,64,64), with a bottom of 84.
                    ellipserect = New RectangleF(rect.X + (rect.Width / 5.2), rect.Y + (rect.Height / 4.2), rect.Width - (rect.Width / 2.6), rect.Height - rect.Height / 4.2)
                Case Annotation.AnnotationShapeEnum.Hexagon
                    ellipserect = New RectangleF(rect.X + (rect.Width / 6), rect.Y + (rect.Height / 6), rect.Width - (rect.Width / 3), rect.Height - (rect.Height / 3))
                Case Annotation.AnnotationShapeEnum.Octagon
                    ellipserect = AFTView_Annotation.GetEllipseRectangle(rect.X, rect.Y, rect.Width, rect.Height, parentAnnotation.BorderWidth)
                Case Annotation.AnnotationShapeEnum.Triangle
                    ' Trims w/3.6 from each side and drops the top by h/2.3, keeping the bottom
                    ' edge. For example, 36x23 gives (X+10,Y+10,16,13).
                    ellipserect = New RectangleF(rect.X + (rect.Width / 3.6), rect.Y + (rect.Height / 2.3), rect.Width - (rect.Width / 1.8), rect.Height - rect.Height / 2.3)
            End Select
            ' Cloud points come from their own fractional offsets on the raw bounds, not from
            ' ellipserect. For example, TopRight on a 130x130 rect at the origin is (120,10).
            If parentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Cloud Then
                Select Case al
                    Case ContentAlignment.MiddleCenter
                        origPoint = New PointF(rect.X + rect.Width / 2, rect.Y + rect.Height / 2)
                    Case ContentAlignment.TopRight
                        origPoint = New PointF(rect.Right - (rect.Width / 13), rect.Top + (rect.Height / 13))
                    Case ContentAlignment.TopLeft
                        origPoint = New PointF(rect.Left + (rect.Width / 22), rect.Top + (rect.Height / 22))
                    Case ContentAlignment.BottomRight
                        origPoint = New PointF(rect.Right - (rect.Width / 17), rect.Bottom - (rect.Height / 17))
                    Case ContentAlignment.BottomLeft
                        origPoint = New PointF(rect.Left + (rect.Width / 14), rect.Bottom - (rect.Height / 13))
                    Case ContentAlignment.MiddleLeft
                        origPoint = New PointF(rect.Left + (rect.Width / 200), rect.Y + rect.Height / 2)
                    Case ContentAlignment.MiddleRight
                        origPoint = New PointF(rect.Right - (rect.Width / 26), rect.Y + rect.Height / 2)
                    Case ContentAlignment.TopCenter
                        origPoint = New PointF(rect.X + rect.Width / 2, rect.Top + rect.Height / 20)
                    Case ContentAlignment.BottomCenter
                        origPoint = New PointF(rect.X + rect.Width / 2, rect.Bottom - (rect.Height / 20))
                End Select
            ElseIf parentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Triangle Then
                Select Case al
                    Case ContentAlignment.MiddleCenter
                        origPoint = New PointF(rect.X + rect.Width / 2, rect.Y + rect.Height / 2)
                    Case ContentAlignment.TopRight
                        origPoint = New PointF(rect.Left + (rect.Width / 2), rect.Top)
                    Case ContentAlignment.TopLeft
                        origPoint = New PointF(rect.Left + (rect.Width / 2), rect.Top)
                    Case ContentAlignment.BottomRight
                        origPoint = New PointF(rect.Right, rect.Bottom)
                    Case ContentAlignment.BottomLeft
                        origPoint = New PointF(rect.Left, rect.Bottom)
                    Case ContentAlignment.MiddleLeft
                        origPoint = New PointF(ellipserect.Left, ellipserect.Top)
                    Case ContentAlignment.MiddleRight
                        origPoint = New PointF(ellipserect.Right, ellipserect.Top)
                    Case ContentAlignment.TopCenter
                        origPoint = New PointF(rect.Left + (rect.Width / 2), rect.Top)
                    Case ContentAlignment.BottomCenter
                        origPoint = New PointF(rect.X + rect.Width / 2, rect.Bottom)
                End Select
            Else
                ' For the remaining shapes, corners come from the inset rectangle, while side and
                ' centre-edge points sit on the outer bounds.
                Select Case al
                    Case ContentAlignment.MiddleCenter
                        origPoint = New PointF(ellipserect.X + (ellipserect.Width / 2), ellipserect.Y + (ellipserect.Height / 2))
                    Case ContentAlignment.TopRight
                        origPoint = New PointF(ellipserect.Right, ellipserect.Top)
                    Case ContentAlignment.TopLeft
                        origPoint = New PointF(ellipserect.Left, ellipserect.Top)
                    Case ContentAlignment.BottomRight
                        origPoint = New PointF(ellipserect.Right, ellipserect.Bottom)
                    Case ContentAlignment.BottomLeft
                        origPoint = New PointF(ellipserect.Left, ellipserect.Bottom)
                    Case ContentAlignment.MiddleLeft
                        Select Case parentAnnotation.BorderShape
                            Case Annotation.AnnotationShapeEnum.Pentagon
                                ' Pentagon side points sit at height/2.6 from the top instead of
                                ' mid-height. For example, height 52 gives Y+20.
                                origPoint = New PointF(rect.Left, rect.Y + (rect.Height / 2.6))

                            Case Else
                                origPoint = New PointF(rect.Left, rect.Y + rect.Height / 2)
                        End Select
                    Case ContentAlignment.MiddleRight
                        Select Case parentAnnotation.BorderShape
                            Case Annotation.AnnotationShapeEnum.Pentagon
                                origPoint = New PointF(rect.Right, rect.Y + (rect.Height / 2.6))
                            Case Else
                                origPoint = New PointF(rect.Right, rect.Y + rect.Height / 2)
                        End Select
                    Case ContentAlignment.TopCenter
                        origPoint = New PointF(rect.X + rect.Width / 2, rect.Top)
                    Case ContentAlignment.BottomCenter
                        origPoint = New PointF(rect.X + rect.Width / 2, rect.Bottom)
                End Select
            End If
            Return origPoint
        End Get
    End Property
    ''' <summary>
    ''' The line is hidden whenever its parent annotation is hidden.
    ''' </summary>
    Public Overrides Property Visible As Boolean
        Get
            ' A line without a parent reports its own flag. With a hidden parent, it reports False
            ' whatever its own flag says.
            If parentAnnotation Is Nothing Then
                Return MyBase.Visible
            Else
                If parentAnnotation.Visible Then
                    Return MyBase.Visible
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' Make sure the printable property follows the visible property
    ''' </summary>
    Public Overrides Property Printable As Boolean
        Get
            ' The setter stores the base value, but the getter always reports Visible, so a line
            ' hidden with its parent is not printed.
            Return Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Printable = value
        End Set
    End Property
    ''' <summary>
    ''' If the link gets selected, select the associated annotation.
    ''' </summary>
    Public Overrides Sub OnGotSelection(ByVal sel As GoSelection)
        MyBase.OnGotSelection(sel)
        ' Adds the parent to the same selection, so picking the line also selects its annotation.
        sel.Add(parentAnnotation)
    End Sub

    ''' <summary>
    ''' Returns a 20x20 square centred on p. For example, (50,50) gives (40,40,20,20).
    ''' </summary>
    Function getSnapRect(ByVal p As PointF) As RectangleF
        Dim r As New RectangleF(p.X - 10, p.Y - 10, 20, 20)
        Return r
    End Function

    Public Overrides Sub Changing(ByVal subhint As Integer)
        ' Marks the start of a drag so that Paint knows to draw the guide.
        If subhint = 1204 Then Moving = True
        MyBase.Changing(subhint)
    End Sub

    Public Overrides Sub Changed(ByVal subhint As Integer, ByVal oldI As Integer, ByVal oldVal As Object, ByVal oldRect As RectangleF, ByVal newI As Integer, ByVal newVal As Object, ByVal newRect As RectangleF)
        ' On subhint 1302 or 1303 the drag ends. If Paint produced a snap point and Shift is still
        ' down, point 0 jumps to it through the clamping SetPoint. The point is cleared either way
        ' so that it cannot be reused later.
        If subhint = 1302 _
        Or subhint = 1303 Then
            Moving = False
            If Not selectedPoint.IsEmpty Then
                If My.Computer.Keyboard.ShiftKeyDown Then Me.SetPoint(0, selectedPoint)
                selectedPoint = PointF.Empty
            End If
        End If
        MyBase.Changed(subhint, oldI, oldVal, oldRect, newI, newVal, newRect)
    End Sub

    ''' <summary>
    ''' Converts degrees to radians. 0 degrees points along +X and 90 degrees along +Y, which is
    ''' downward on screen. For example, radius 10, 90 degrees and origin (5,5) give about (5,15).
    ''' </summary>
    Public Shared Function PointOnCircle(radius As Single, angleInDegrees As Single, origin As PointF) As PointF
        Dim x As Single = CSng(radius * Math.Cos(angleInDegrees * Math.PI / 180F)) + origin.X
        Dim y As Single = CSng(radius * Math.Sin(angleInDegrees * Math.PI / 180F)) + origin.Y
        Return New PointF(x, y)
    End Function

    ''' <summary>
    ''' While the line is moved with Shift held down, shows a dashed guide
    ''' to the nearest point in 15 degree steps around the line start.
    ''' </summary>
    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
        MyBase.Paint(g, view)

        ' The guide appears only while Shift is held during a drag.
        If My.Computer.Keyboard.ShiftKeyDown = False Then Exit Sub
        If Moving = False Then Exit Sub
        ' gotta be moving
        Dim startLink As PointF = Me.GetPoint(1)
        Dim endLink As PointF = Me.GetPoint(0)

        ' get distance from center of parent shape to endlink of line
        Dim radius As Single = AFTView_Routines.Distance(startLink, endLink)

        Dim circlePoints As New List(Of PointF)
        ' Builds 25 candidates, since 0 and 360 degrees coincide. Each candidate lies at the
        ' current line length around the fixed start.
        For angle As Integer = 0 To 360 Step 15
            Dim P As PointF = PointOnCircle(radius, angle, startLink)
            circlePoints.Add(P)
        Next

        ' get a point from circlePoints nearest to the endLink
        Dim minDist As Single = Single.MaxValue
        ' Picks the candidate closest to the free end. For example, a start of (0,0) and an end of
        ' (10,3) give a radius of about 10.44, which snaps to the 15 degree point at about
        ' (10.08,2.70).
        For Each circlePoint As PointF In circlePoints
            Dim circlePointDist As Single = CSng(Math.Abs(AFTView_Routines.Distance(circlePoint, endLink)))
            ' The strict comparison keeps the earlier of two equally distant candidates.
            If circlePointDist < minDist Then
                minDist = circlePointDist
                selectedPoint = circlePoint
            End If

        Next

        ' draw a dash line between the two points
        Using dashedPen As New Pen(Brushes.Red, 2)
            dashedPen.DashStyle = Drawing2D.DashStyle.Dash
            ' The guide ends at selectedPoint, and Changed later applies that same point to the
            ' line.
            g.DrawLine(dashedPen, startLink, selectedPoint)
        End Using

    End Sub

    Public Overrides Sub SetPoint(i As Integer, p As PointF)
        ' Clamps negative coordinates to zero for every caller, including Align and Changed. For
        ' example, (-5,12) becomes (0,12).
        If p.X < 0 Then p.X = 0
        If p.Y < 0 Then p.Y = 0
        MyBase.SetPoint(i, p)
    End Sub
    ''' <summary>
    ''' Initial line align is set to the first point.  The align whose Lockpoint
    ''' is closest to the first point is locked.
    ''' </summary>
    Friend Sub SetInitialLineAlign()

        ' Without a parent there are no lock points, so the line stays unlocked.
        If parentAnnotation Is Nothing Then Exit Sub
        Dim link1 As PointF = Me.GetPoint(1)
        Dim linepointdist As Double = 0
        Dim prevdist As Double = Double.MaxValue
        Dim newAlign As Integer
        Dim bestAlign As Integer
        ' Tries every ContentAlignment value against point 1. When two distances tie, the earlier
        ' value in enum order wins.
        For Each newAlign In [Enum].GetValues(GetType(ContentAlignment))
            linepointdist = AFTView_Routines.Distance(Lockpoint(CType(newAlign, ContentAlignment)), link1)
            If linepointdist < prevdist Then
                prevdist = linepointdist
                bestAlign = newAlign
            End If
        Next
        ' Must come before setting lockedalign, because the setter calls Align, and Align moves
        ' point 1 only when the line is locked.
        Me.Linelocked = True
        lockedalign = CType(bestAlign, ContentAlignment)
    End Sub
    ''' <summary>
    ''' Keeps the relative position of the line align on its parent shape
    ''' if the parent is moved.
    ''' </summary>
    Friend Sub Align()
        If Linelocked Then
            ' Moves point 1 onto the current lock point, which follows the parent's present bounds
            ' and shape.
            SetPoint(1, Lockpoint(lockedalign))
        End If
    End Sub
    ''' <summary>
    ''' As the annotation moves, the link moves with it.
    ''' </summary>
    Public Overrides Sub DoMove(ByVal view As GoView, ByVal origLoc As PointF, ByVal newLoc As PointF)
        MyBase.DoMove(view, origLoc, newLoc)
        ' For a Line-shaped parent, the annotation is recentred on point 1 after the move.
        If parentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Line Then
            parentAnnotation.Center = GetPoint(1)
        End If
    End Sub
    ''' <summary>
    ''' Recompute the bounds.  If the parent is a "line", then set its center to the last point
    ''' </summary>
    Protected Overrides Function ComputeBounds() As RectangleF
        Dim rect As RectangleF = MyBase.ComputeBounds()
        ' Bounds are computed before the parent check, so a parentless line still gets normal
        ' bounds.
        If parentAnnotation Is Nothing Then Return rect
        If parentAnnotation.BorderShape = Annotation.AnnotationShapeEnum.Line Then
            parentAnnotation.Center = GetPoint(1)
        End If
        Return rect
    End Function
    ''' <summary>
    ''' Colors the end handles green-yellow with a border width of 1 when selected.
    ''' </summary>
    Public Overrides Sub AddSelectionHandles(ByVal sel As GoSelection, ByVal selectedObj As GoObject)
        MyBase.AddSelectionHandles(sel, selectedObj)
        ' The handle with ID 1025 is also grown by 2 on every side, adding 4 to both width and
        ' height. The handle with ID 1024 only gets restyled.
        Dim handle As GoHandle = TryCast(sel.FindHandleByID(Me, 1025), GoHandle)
        Dim handleBounds As RectangleF
        If handle IsNot Nothing Then
            handle.Style = GoHandleStyle.Ellipse
            handle.BrushColor = Color.GreenYellow
            handleBounds = handle.Bounds
            handle.PenWidth = 1
            handleBounds.Inflate(2, 2)

            handle.Bounds = handleBounds
        End If
        handle = TryCast(sel.FindHandleByID(Me, 1024), GoHandle)
        If handle IsNot Nothing Then
            handle.Style = GoHandleStyle.Ellipse
            handle.BrushColor = Color.GreenYellow
            handle.PenWidth = 1
        End If
        ' Point 1 is compared exactly against all nine lock points. If it matches none, for
        ' example after the parent moved or resized, the line is re-locked to the nearest one.
        Dim FirstPoint As PointF = GetPoint(1)

        Dim newPoints As New List(Of PointF)

        For Each newAlign As ContentAlignment In [Enum].GetValues(GetType(ContentAlignment))
            newPoints.Add(Lockpoint(CType(newAlign, ContentAlignment)))
        Next
        If newPoints.Contains(FirstPoint) Then
            ' nothing to do
            Exit Sub
        Else
            SetInitialLineAlign()
        End If
    End Sub
End Class
