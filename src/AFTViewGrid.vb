' Grid for the diagram view: in isometric draw style it replaces the square grid with a lattice of
' two families of slanted lines, which it draws and snaps to; otherwise it defers to GoGrid.
' InitializeIsoGridPoints must run before any isometric call, because it sizes the lattice from
' the view's cell width and calls Calculatepoints. Calculatepoints fills the four side-point
' arrays, the corner list and the snap spacing. AC line i runs from sideApoints(i) to
' sideCpoints(i) and BD line j from sideBpoints(j) to sideDpoints(j). A lattice node is where one
' line of each family crosses, found by GetIntersect.
Imports Northwoods.Go
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Northwoods.Go.Tool

<Serializable()> Public Class AFTViewGrid
    Inherits GoGrid

    ''' <summary>
    ''' The grid is background only: it can be neither selected nor dragged.
    ''' </summary>
    Sub New()
        Selectable = False
        Movable = False
    End Sub

    ''' <summary>
    ''' Disabled annotation objects from being selection when realtime diagram active by not snapping to them.
    ''' </summary>
    Public Overrides Function CanSnapPoint(ByVal p As System.Drawing.PointF, ByVal obj As Northwoods.Go.GoObject, ByVal view As Northwoods.Go.GoView) As Boolean
        If TypeOf obj Is GoText Then Return False
        If TypeOf obj Is GoRectangle Then Return False
        If TypeOf obj Is AFTDiagramAnnotationLine Then Return False
        If TypeOf obj Is AFTView_Annotation OrElse TypeOf obj Is Graphics.AFTView_GraphAnnotation Then Return False

        'UPDATE v10 without this code in place a pipe can no longer split other pipes while drawing them
        If TypeOf obj Is AFTDiagramPipeRealLink Then
            ' The link's parent is cast to AFTView_Pipe. When its AFTPipe is Nothing the base rule
            ' decides, and only a pipe flagged NoSnap is refused here.
            Dim view_pipe As AFTView_Pipe = CType(CType(obj, AFTDiagramPipeRealLink).Parent, AFTView_Pipe)
            If view_pipe.AFTPipe Is Nothing Then
            Else
                If view_pipe.AFTPipe.NoSnap = True Then Return False
            End If
        End If

        Return MyBase.CanSnapPoint(p, obj, view)
    End Function
    Public Overrides Property UnboundedSpots() As Integer
        Get
            Return MyBase.UnboundedSpots
        End Get
        Set(ByVal Value As Integer)
            MyBase.UnboundedSpots = Value
        End Set
    End Property
    Friend Property ISOStartLine As Integer

    Public Overrides Function SnapPoint(ByVal p As System.Drawing.PointF, ByVal obj As Northwoods.Go.GoObject, ByVal view As Northwoods.Go.GoView) As System.Drawing.PointF

        ' The view must be an AFTDiagram or the cast throws. In isometric style the point snaps to
        ' the nearest lattice node whatever obj is; any other style uses GoGrid's square snapping.
        If CType(view, AFTDiagram).AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
            Return GetIsoGridPoint(p)
        Else

            Return MyBase.SnapPoint(p, obj, view)

        End If

    End Function
    ''' <summary>
    ''' Dividing this by the cell width gives the number of lines per family. 40000 is also the X
    ''' span from corner 1 to corner 2, so each step along a side moves exactly one cell width in X.
    ''' </summary>
    Friend NumISOGridLines As Integer = 40000
    ''' <summary>
    ''' Both indices must lie in 0 to lastgridlines. Returns the node where AC line lineAC crosses
    ''' BD line lineBD, the same result as GetIsoIntersect.
    ''' </summary>
    Public Function GetIsoGridPoint(ByVal lineAC As Integer, ByVal lineBD As Integer) As PointF

        Return GetIntersect(sideApoints(lineAC), sideCpoints(lineAC), sideBpoints(lineBD), sideDpoints(lineBD))

    End Function

    Public Function Get2DGridPoint(ByVal lineAC As Integer, ByVal lineBD As Integer) As PointF

        ' Maps lattice indices to square-grid coordinates: X comes from the AC index and Y from
        ' the BD index's distance to ISOStartLine, both scaled by the cell width. With width 32
        ' and ISOStartLine 626, indices (10, 630) give (320, 128).
        Dim nonisoPoint As New PointF((lineAC) * CellSize.Width, Math.Abs(lineBD - ISOStartLine) * CellSize.Width)


        Return nonisoPoint

    End Function

    Public Function GetIsoGridPoint(ByVal pt As PointF) As PointF

        Dim LineAC As Integer
        Dim LineBD As Integer

        ' The line indices found are thrown away; only the node is returned.
        Return GetIsoGridPoint(pt, LineAC, LineBD)

    End Function

    ''' <summary>
    ''' Picks the AC line and the BD line closest to pt, measured to their segments. It passes their
    ''' indices back through LineAC and LineBD and returns the point where they cross.
    ''' </summary>
    Public Function GetIsoGridPoint(ByVal pt As PointF, ByRef LineAC As Integer, ByRef LineBD As Integer) As PointF

        Dim dist1 As Double = Double.MaxValue
        Dim dist2 As Double = Double.MaxValue

        ' The AC scan keeps going while each next line is strictly closer and stops at the first
        ' one that is not. It therefore returns the first local minimum found from index 0 upward.
        For index = 0 To lastgridlines
            dist2 = FindDistanceToSegment(pt, sideApoints(index), sideCpoints(index))
            If dist2 < dist1 Then
                dist1 = dist2
                LineAC = index
            Else
                Exit For
            End If
        Next

        dist1 = Double.MaxValue
        dist2 = Double.MaxValue
        ' The BD scan has no early exit: it checks every line and keeps the first index with the
        ' smallest distance, so ties go to the lower index.
        For index = 0 To lastgridlines
            dist2 = FindDistanceToSegment(pt, sideBpoints(index), sideDpoints(index))
            If dist2 < dist1 Then
                dist1 = dist2
                LineBD = index
            Else
            End If
        Next

        Return GetIntersect(sideApoints(LineAC), sideCpoints(LineAC), sideBpoints(LineBD), sideDpoints(LineBD))

    End Function

    Public Function GetIsoIntersect(ByVal LineAC As Integer, ByVal LineBD As Integer) As PointF

        Return GetIntersect(sideApoints(LineAC), sideCpoints(LineAC), sideBpoints(LineBD), sideDpoints(LineBD))

    End Function

    ''' <summary>
    ''' Collects candidate snap nodes for a pipe turning between two lattice cells. These are the
    ''' crossed corners of the two AC/BD pairs and the crossings of vertical lines through PtA.X and
    ''' PtB.X with the AC and BD lines. When the points share an AC line, a BD line or an X, it also
    ''' adds nodes along that shared line: every node between the indices if HORZandVERT is set,
    ''' otherwise only the two ends. The list may hold the same point twice.
    ''' </summary>
    Public Function GetIsoIntersects(ByVal PtA As PointF, ByVal PtB As PointF, ByVal LineAC1 As Integer, ByVal LineBD1 As Integer, _
                                                                       ByVal LineAC2 As Integer, ByVal LineBD2 As Integer, Optional ByVal HORZandVERT As Boolean = False) As List(Of PointF)

        Dim mList As List(Of PointF) = New List(Of PointF)

        'this routine can be called for any line objects trying to snap to a direction change grid.

        'there are four normal lines per direction 2 left 2 right
        'LineAC1, LineBD1   = the first line LINE AC tilts torwards AB
        'LineAC2, LineBD2  = the second line LINE AC tilts torards DC

        'because pipes change direction only between two lines 
        'the end points of the existing line and the points of the new line intersect with these two lines

        'by removing the intersect lines of LineAC1, LineBD1   & LineAC2, LineBD2 here.

        ListAdd(GetIntersect(sideApoints(LineAC1), sideCpoints(LineAC1), sideBpoints(LineBD2), sideDpoints(LineBD2)), mList)
        ListAdd(GetIntersect(sideApoints(LineAC2), sideCpoints(LineAC2), sideBpoints(LineBD1), sideDpoints(LineBD1)), mList)

        'we dont add in the same line segment intersects
        ListAdd(GetIntersect(New PointF(PtA.X, 0), New PointF(PtA.X, 10000), sideApoints(LineAC2), sideCpoints(LineAC2)), mList)
        ListAdd(GetIntersect(New PointF(PtB.X, 0), New PointF(PtB.X, 10000), sideApoints(LineAC1), sideCpoints(LineAC1)), mList)

        ListAdd(GetIntersect(New PointF(PtA.X, 0), New PointF(PtA.X, 10000), sideBpoints(LineBD2), sideDpoints(LineBD2)), mList)
        ListAdd(GetIntersect(New PointF(PtB.X, 0), New PointF(PtB.X, 10000), sideBpoints(LineBD1), sideDpoints(LineBD1)), mList)

        'add in the intersects of the same lines linecation A,B being compared
        If LineAC1 = LineAC2 Then

            If HORZandVERT Then

                If LineBD1 < LineBD2 Then
                    For n = LineBD1 To LineBD2
                        ListAdd(GetIntersect(sideApoints(LineAC1), sideCpoints(LineAC1), sideBpoints(n), sideDpoints(n)), mList)
                    Next

                Else
                    For n = LineBD2 To LineBD1
                        ListAdd(GetIntersect(sideApoints(LineAC1), sideCpoints(LineAC1), sideBpoints(n), sideDpoints(n)), mList)
                    Next
                End If
            Else
                ListAdd(GetIntersect(sideApoints(LineAC1), sideCpoints(LineAC1), sideBpoints(LineBD1), sideDpoints(LineBD1)), mList)
                ListAdd(GetIntersect(sideApoints(LineAC1), sideCpoints(LineAC1), sideBpoints(LineBD2), sideDpoints(LineBD2)), mList)
            End If
        End If

        If LineBD1 = LineBD2 Then

            If HORZandVERT Then
                If LineAC1 < LineAC2 Then
                    For n = LineAC1 To LineAC2
                        ListAdd(GetIntersect(sideApoints(n), sideCpoints(n), sideBpoints(LineBD1), sideDpoints(LineBD1)), mList)
                    Next
                Else
                    For n = LineAC2 To LineAC1
                        ListAdd(GetIntersect(sideApoints(n), sideCpoints(n), sideBpoints(LineBD1), sideDpoints(LineBD1)), mList)
                    Next
                End If
            Else
                ListAdd(GetIntersect(sideApoints(LineAC1), sideCpoints(LineAC1), sideBpoints(LineBD1), sideDpoints(LineBD1)), mList)
                ListAdd(GetIntersect(sideApoints(LineAC2), sideCpoints(LineAC2), sideBpoints(LineBD1), sideDpoints(LineBD1)), mList)

            End If
        End If

        ' For a vertical run, add the vertical's crossings with the AC lines between the two AC
        ' indices.
        If PtA.X = PtB.X Then

            If HORZandVERT Then
                If LineAC1 < LineAC2 Then
                    For n = LineAC1 To LineAC2

                        ListAdd(GetIntersect(New PointF(PtA.X, 0), New PointF(PtA.X, 10000), sideApoints(n), sideCpoints(n)), mList)
                    Next
                Else
                    For n = LineAC2 To LineAC1
                        ListAdd(GetIntersect(New PointF(PtA.X, 0), New PointF(PtA.X, 10000), sideApoints(n), sideCpoints(n)), mList)
                    Next
                End If
            Else
                ListAdd(GetIntersect(New PointF(PtA.X, 0), New PointF(PtA.X, 10000), sideApoints(LineAC1), sideCpoints(LineAC1)), mList)
                ListAdd(GetIntersect(New PointF(PtA.X, 0), New PointF(PtA.X, 10000), sideApoints(LineAC2), sideCpoints(LineAC2)), mList)

            End If
        End If

        Return mList

    End Function
    ''' <summary>
    ''' Keeps only points with both coordinates strictly positive. This also drops the (0, 0) that
    ''' GetIntersect returns for parallel lines.
    ''' </summary>
    Sub ListAdd(ByVal pt As PointF, ByVal list As List(Of PointF))
        If pt.X > 0 And pt.Y > 0 Then list.Add(pt)
    End Sub

    ''' <summary>
    ''' Intersects the infinite lines through each point pair, writing each as a*x + b*y + c = 0 and
    ''' solving by Cramer's rule. Coefficients are Long, so fractional inputs are rounded and
    ''' products of grid-sized coordinates stay in range. Example: (0,0)-(10,10) with (0,10)-(10,0)
    ''' gives a1=10, b1=-10, c1=0, a2=-10, b2=-10, c2=100 and d=-200, so X = -1000/-200 = 5 and Y =
    ''' -1000/-200 = 5.
    ''' </summary>
    Function GetIntersect(ByVal Line1Start As PointF, ByVal Line1End As PointF, ByVal Line2Start As PointF, ByVal Line2End As PointF) As PointF
        Dim a1 As Long = Line1End.Y - Line1Start.Y
        Dim b1 As Long = Line1Start.X - Line1End.X
        Dim c1 As Long = Line1End.X * Line1Start.Y - Line1Start.X * Line1End.Y
        ' a2*x + b2*y + c2 = 0:
        Dim a2 As Long = Line2End.Y - Line2Start.Y
        Dim b2 As Long = Line2Start.X - Line2End.X
        Dim c2 As Long = Line2End.X * Line2Start.Y - Line2Start.X * Line2End.Y


        ' Denominator (Cramer’s rule):
        Dim d As Long = (a1 * b2) - (b1 * a2)

        GetIntersect = New PointF
        ' Parallel or coincident lines give d = 0 and leave the result at (0, 0).
        If d = 0 Then
            ' No solutions

        Else
            GetIntersect.X = ((b1 * c2) - (b2 * c1)) / d
            GetIntersect.Y = ((a2 * c1) - (a1 * c2)) / d

        End If

    End Function

    ''' <summary>
    ''' Distance from pt to the segment p1-p2: pt is projected onto the line, the projection
    ''' parameter t is clamped to the segment, and the distance is measured to that point. Example:
    ''' for segment (0,0)-(10,0), pt (5,3) gives t = 0.5 and distance 3, while pt (-4,3) gives t
    ''' &lt; 0 and distance 5 to p1.
    ''' </summary>
    Function FindDistanceToSegment( _
           ByVal pt As System.Drawing.PointF, _
           ByVal p1 As System.Drawing.PointF, _
           ByVal p2 As System.Drawing.PointF) As Double
        Dim dx As Single = p2.X - p1.X
        Dim dy As Single = p2.Y - p1.Y

        ' A zero-length segment would make the division below divide by zero, so it is measured as
        ' a single point.
        If (dx = 0 AndAlso dy = 0) Then
            dx = pt.X - p1.X
            dy = pt.Y - p1.Y
            Return Math.Sqrt(dx * dx + dy * dy)
        End If

        ' Calculate the t that minimizes the
        'distance.
        Dim t As Single = ((pt.X - p1.X) * dx +
        (pt.Y - p1.Y) * dy) / (dx * dx + dy * dy)

        ' See if this represents one of the
        'segment's end points or a point in
        'the middle.
        If (t < 0) Then
            dx = pt.X - p1.X
            dy = pt.Y - p1.Y
        ElseIf (t > 1) Then
            dx = pt.X - p2.X
            dy = pt.Y - p2.Y
        Else
            Dim closest_point As New System.Drawing.PointF(
                p1.X + t * dx, p1.Y + t * dy
            )
            dx = pt.X - closest_point.X
            dy = pt.Y - closest_point.Y
        End If

        Return Math.Sqrt(dx * dx + dy * dy)
    End Function
    REM ======================= Closest Points and Gridspots ============================

    Function ClosestPtToPtList(ByRef testPt As PointF, ByRef PtList As List(Of PointF)) As Integer

        'find the closest gridspot to the dropped point of the Annotation
        'the purpose of using the Lists is so that the Index of the closest point
        'found in the list can then be used on the List of gridspots to pull that gridspot object
        'with the same

        Dim index As Integer = 0
        Dim minIndex As Integer = 0

        ' PtList must hold at least one point, because item 0 is read unconditionally. The scan
        ' returns the index of the smallest squared distance and keeps the earliest index on ties;
        ' neither ByRef argument is changed.
        Dim ptDist As Double = Dist_NoSquare(testPt, PtList(0)) 'better use this rather than calculating distance if distance is not really needed

        Dim MinPtDist = ptDist

        For index = 1 To PtList.Count - 1

            ptDist = Dist_NoSquare(testPt, PtList(index))   'better use this rather than calculating distance if distance is not really needed

            If MinPtDist > ptDist Then
                MinPtDist = ptDist
                minIndex = index
            End If
        Next

        ClosestPtToPtList = minIndex


    End Function

    ''' <summary>
    ''' Squared distance ranks points the same way as true distance, so comparisons can skip the
    ''' square root.
    ''' </summary>
    Function Dist_NoSquare(ByRef pt1 As PointF, ByRef pt2 As PointF) As Double
        Dim dx As Double = pt2.X - pt1.X
        Dim dy As Double = pt2.Y - pt1.Y
        Dim dz As Double
        Return dx ^ 2 + dy ^ 2 + dz ^ 2
    End Function

    Protected Overrides Sub DrawGridCrosses(ByVal g As System.Drawing.Graphics, ByVal view As Northwoods.Go.GoView, ByVal cross As System.Drawing.SizeF, ByVal clipRect As System.Drawing.RectangleF)
        Call MyBase.DrawGridCrosses(g, view, cross, clipRect)
    End Sub


    '*****  FOLLOWING IS IN RELATION FOR DRAWING ISO GRID  ########
    Friend Sub InitializeIsoGridPoints()

        ' View must be an AFTDiagram. With cell width 32, gridlines = 40000 / 32 = 1250, and each
        ' side step moves 32 in X and 16 in Y.
        Dim gridCellWidth As Integer = CType(View, AFTDiagram).GridCellSize.Width

        ' Diamond corners in document coordinates, where Y grows downward: 1 is left, 2 bottom, 3
        ' top and 4 right.
        Dim p1 As New Point(-20000, 10000)
        Dim p2 As New Point(20000, 30000)
        Dim p3 As New Point(20000, -10000)
        Dim p4 As New Point(60000, 10000)

        Dim gridlines As Integer = CInt(NumISOGridLines / gridCellWidth)

        Calculatepoints(p1, p2, p3, p4, gridlines)

        ' Only widths 8, 32 and 64 set ISOStartLine; any other width keeps its previous value,
        ' which Get2DGridPoint then uses.
        Select Case gridCellWidth
            Case 8

                ISOStartLine = 2500

            Case 32
                ISOStartLine = 626


            Case 64

                ISOStartLine = 313


        End Select

    End Sub

    Protected Overrides Sub DrawGridLines(ByVal g As System.Drawing.Graphics, ByVal view As Northwoods.Go.GoView, ByVal clipRect As System.Drawing.RectangleF)
        ' Isometric drawing ignores clipRect and draws the whole lattice each time.
        If CType(MyBase.View, AFTDiagram).AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
            Call DrawIsoGrid(g, CType(view, AFTDiagram).GridLineColor, CType(view, AFTDiagram).GridLineDashStyle)
        Else
            MyBase.DrawGridLines(g, view, clipRect)
        End If
    End Sub
    Protected Overrides Sub DrawGridDots(ByVal g As System.Drawing.Graphics, ByVal view As Northwoods.Go.GoView, ByVal clipRect As System.Drawing.RectangleF)
        Call MyBase.DrawGridDots(g, view, clipRect)
    End Sub


    ''' <summary>
    ''' Endpoint arrays for the lattice lines, indexed 0 to lastgridlines; they stay Nothing until
    ''' Calculatepoints fills them.
    ''' </summary>
    Dim sideApoints() As Point
    Dim sideBpoints() As Point
    Dim sideCpoints() As Point
    Dim sideDpoints() As Point

    ''' <summary>
    ''' Returns the array itself, so callers share the grid's points and any change they make.
    ''' </summary>
    Public ReadOnly Property SideA_Points As Point()
        Get
            Return sideApoints
        End Get
    End Property
    Public ReadOnly Property sideB_points As Point()
        Get
            Return sideBpoints
        End Get
    End Property
    Public ReadOnly Property sideC_points As Point()
        Get
            Return sideCpoints
        End Get
    End Property
    Public ReadOnly Property sideD_points As Point()
        Get
            Return sideDpoints
        End Get
    End Property

    ''' <summary>
    ''' Highest line index, equal to the NumberOfGridlines last passed to Calculatepoints.
    ''' </summary>
    Dim lastgridlines As Integer
    ''' <summary>
    ''' Slot 0 is a placeholder so that the four corners sit at indices 1 to 4 as numbered.
    ''' </summary>
    Dim Stored_Corners() As Point
    ''' <summary>
    ''' Splits each side into NumberOfGridlines equal steps: A runs from corner 1 to 2, C from 3 to
    ''' 4, B from 1 to 3 and D from 2 to 4. AC lines are thus parallel to side 1-3 and BD lines to
    ''' side 1-2. The loops write indices 1 upward, so index 0 keeps the default point.
    ''' </summary>
    Public Sub Calculatepoints(ByVal Corner1 As Point, ByVal Corner2 As Point, ByVal Corner3 As Point, ByVal Corner4 As Point, ByVal NumberOfGridlines As Integer)

        ' These are used to draw the corners of the isometric grid.
        Stored_Corners = {New Point(0, 0), Corner1, Corner2, Corner3, Corner4}

        lastgridlines = NumberOfGridlines

        ReDim sideApoints(NumberOfGridlines)
        ReDim sideBpoints(NumberOfGridlines)
        ReDim sideCpoints(NumberOfGridlines)
        ReDim sideDpoints(NumberOfGridlines)
        Dim pt As Point = New Point
        Dim i As Integer = 0


        ' pt carries over from one loop to the next. Each loop ends once it has written
        ' NumberOfGridlines points or pt equals the target corner, and each step is computed as a
        ' Double and rounded into the Integer point fields.
        Do Until pt.X = Corner2.X And pt.Y = Corner2.Y
            i += 1
            If i > NumberOfGridlines Then Exit Do
            pt.X = Corner1.X - (Corner1.X - Corner2.X) / NumberOfGridlines * i
            pt.Y = Corner1.Y - (Corner1.Y - Corner2.Y) / NumberOfGridlines * i
            sideApoints(i) = pt
        Loop

        i = 0
        Do Until pt.X = Corner4.X And pt.Y = Corner4.Y
            i += 1
            If i > NumberOfGridlines Then Exit Do
            pt.X = Corner3.X - (Corner3.X - Corner4.X) / NumberOfGridlines * i
            pt.Y = Corner3.Y - (Corner3.Y - Corner4.Y) / NumberOfGridlines * i
            sideCpoints(i) = pt
        Loop

        i = 0
        Do Until pt.X = Corner3.X And pt.Y = Corner3.Y
            i += 1
            If i > NumberOfGridlines Then Exit Do
            pt.X = Corner1.X + (Corner3.X - Corner1.X) / NumberOfGridlines * i
            pt.Y = Corner1.Y + (Corner3.Y - Corner1.Y) / NumberOfGridlines * i
            sideBpoints(i) = pt
        Loop

        i = 0
        Do Until pt.X = Corner4.X And pt.Y = Corner4.Y
            i += 1
            If i > NumberOfGridlines Then Exit Do
            pt.X = Corner2.X + (Corner4.X - Corner2.X) / NumberOfGridlines * i
            pt.Y = Corner2.Y + (Corner4.Y - Corner2.Y) / NumberOfGridlines * i
            sideDpoints(i) = pt
        Loop

        'Calculate grid spacing
        Dim pt1 As PointF
        Dim pt2 As PointF
        ' With cell width 32, AC line i meets BD line j at (32i + 32j - 20000, 16i - 16j + 10000).
        ' Nodes (1,2) and (2,3) therefore lie 64 apart on the same Y, and that 64 becomes
        ' AFTIsometricSnapRightDistance.
        pt1 = GetIntersect(SideA_Points(1), sideC_points(1), sideB_points(2), sideD_points(2))
        pt2 = GetIntersect(SideA_Points(2), sideC_points(2), sideB_points(3), sideD_points(3))
        mAFTIsometricSnapRightDistance = AFTView_Routines.Distance(pt1, pt2)

    End Sub
    Friend ReadOnly Property AFTIsometricSnapRightDistance As Single
        Get
            Return mAFTIsometricSnapRightDistance
        End Get
    End Property
    Private mAFTIsometricSnapRightDistance As Single
    ''' <summary>
    ''' The pens are kept as fields, and each DrawIsoGrid call resets their color and width.
    ''' </summary>
    Dim p1 As New Pen(Color.Red)
    Dim p2 As New Pen(Color.Red)
    Dim p3 As New Pen(Color.Red)

    Sub DrawIsoGrid(graphicsobject As System.Drawing.Graphics, linecolor As Color, dashstyle As DashStyle)
        ' Colors come from FORMWorkspace.DiagramWS. Width 2 draws the border and even lines, and
        ' width 0 draws the thinnest possible line for odd ones.
        p2.Color = FORMWorkspace.DiagramWS.GridMajorLineColor
        p2.Width = 2

        p1.Color = FORMWorkspace.DiagramWS.GridMajorLineColor
        p1.Width = 0

        p3.Color = FORMWorkspace.DiagramWS.GridLineColor
        p3.Width = 0


        With graphicsobject

            ' Calculatepoints must have run first, because Stored_Corners and the side arrays are
            ' read here.
            .DrawLine(p2, Stored_Corners(1), Stored_Corners(2))
            .DrawLine(p2, Stored_Corners(1), Stored_Corners(3))
            .DrawLine(p2, Stored_Corners(2), Stored_Corners(4))
            .DrawLine(p2, Stored_Corners(4), Stored_Corners(3))
        End With

        ' Verticals at each side-A X are mirrored about max, the largest side-A X (20000 once the
        ' side is filled), so the mirrored set covers the right half. For example, X = -19968 maps
        ' to 59968.
        Dim max As Double = SideA_Points.Max(Function(pt As Point) pt.X)
        Dim plusr As Func(Of Single, Single) = Function(x As Single) 2 * max - x

        For index = 0 To lastgridlines
            ' Even indices are drawn as major lines in width 2; odd lines use the thin pens, with
            ' their verticals in the minor grid color.
            If index Mod 2 = 0 Then
                graphicsobject.DrawLine(p2, SideA_Points(index), sideC_points(index))
                graphicsobject.DrawLine(p2, New PointF(SideA_Points(index).X, 0), New PointF(SideA_Points(index).X, 30000))
                Dim Xr = plusr(SideA_Points(index).X)
                graphicsobject.DrawLine(p2, New PointF(Xr, 0), New PointF(Xr, 30000))
                graphicsobject.DrawLine(p2, sideB_points(index), sideD_points(index))

            Else

                graphicsobject.DrawLine(p1, SideA_Points(index), sideC_points(index))

                graphicsobject.DrawLine(p3, New PointF(SideA_Points(index).X, 0), New PointF(SideA_Points(index).X, 30000))
                Dim Xr = plusr(SideA_Points(index).X)
                graphicsobject.DrawLine(p3, New PointF(Xr, 0), New PointF(Xr, 30000))
                graphicsobject.DrawLine(p1, sideB_points(index), sideD_points(index))


            End If
        Next
    End Sub

End Class
