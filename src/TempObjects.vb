''' <summary>
''' Defines two fixed, non-resizable diagram objects that show pipes and junctions and report
''' selection changes. TempPipe is a link: in PCF usage it draws an arrowhead at the middle of each
''' segment to show flow direction. It finds that direction by looking up the pipe's row in
''' treeList, reading the downstream or upstream junction index, and checking which end of the link
''' lies nearer that junction in tempObjects. In other usages it marks each point with a small
''' square and can draw a label beside it. TempJct is an image that draws a selection outline while
''' its Selected flag is set. Both raise SelectionGot/SelectionLost only while
''' FORMWorkspace.DiagramWS has focus.
''' </summary>
Friend Class TempPipe
    Inherits Northwoods.Go.GoLink

    Friend Event SelectionGot(obj As Northwoods.Go.GoObject, PCFObj As PCFObject)
    Friend Event SelectionLost(obj As Northwoods.Go.GoObject, PCFObj As PCFObject)

    Friend Property PCFObj As PCFObject
    Private mVarDefaultColor As Drawing.Color = Drawing.Color.Gray
    ''' <summary>
    ''' The setter also assigns PenColor, so a new default shows at once, even on a pipe that is
    ''' selected. OnLostSelection restores the pen to this colour.
    ''' </summary>
    Friend Property DefaultColor() As Drawing.Color
        Get
            Return mVarDefaultColor
        End Get
        Set(ByVal value As Drawing.Color)
            PenColor = value  'to reset the selection
            mVarDefaultColor = value
        End Set
    End Property
    ''' <summary>
    ''' Set to True by OnGotSelection and back to False by OnLostSelection.
    ''' </summary>
    Friend Property Selected As Boolean = False

    Friend Property UsageType As TransferPipeLayout_Form.FormUsageEnum
    Friend Property VisibleText As Boolean

    ''' <summary>
    ''' treeList, tempObjects and the two column objects are used only by PCF-mode painting. The
    ''' columns are passed to TreeListNode.GetValue, and the values they return are used as keys
    ''' into tempObjects.
    ''' </summary>
    Private Property treeList As DevExpress.XtraTreeList.TreeList
    Private Property tempObjects As SortedDictionary(Of Integer, Northwoods.Go.GoObject)
    Private Property downstreamCol As Object
    Private Property upstreamCol As Object

    ''' <summary>
    ''' 6-point font in the MDI form's font family, used for the point labels in CNF usage.
    ''' </summary>
    Private fnt As New Drawing.Font(FORMMDI.Font.FontFamily.Name, 6)


    ''' <summary>
    ''' All dependencies default to Nothing, but Paint in FormUsageENumPCF mode dereferences
    ''' treeList, tempObjects and PCFObj, so that usage needs them supplied.
    ''' </summary>
    Public Sub New(Usage As TransferPipeLayout_Form.FormUsageEnum, Optional treeList As DevExpress.XtraTreeList.TreeList = Nothing, Optional tempObjects As SortedDictionary(Of Integer, Northwoods.Go.GoObject) = Nothing, Optional downstreamCol As Object = Nothing, Optional upstreamCol As Object = Nothing)
        Resizable = False
        Movable = False
        Me.treeList = treeList
        Me.tempObjects = tempObjects
        Me.downstreamCol = downstreamCol
        Me.upstreamCol = upstreamCol
        UsageType = Usage
    End Sub
    ''' <summary>
    ''' Straight-line distance between two points; for example, (3,4) and (0,0) give 5.
    ''' </summary>
    Private Function differenceInPoints(point1 As Drawing.PointF, point2 As Drawing.PointF) As Single
        Dim xOffSet As Single = point1.X - point2.X
        Dim yOffSet As Single = point1.Y - point2.Y
        Return CSng(Math.Sqrt(xOffSet * xOffSet + yOffSet * yOffSet))
    End Function

    ''' <summary>
    ''' Fills a triangular arrowhead near the midpoint of the segment, pointing from startPoint
    ''' towards EndPoint, in the current PenColor. The brush is disposed before returning.
    ''' </summary>
    Private Sub DrawArrow(startPoint As Drawing.PointF, EndPoint As Drawing.PointF, g As Drawing.Graphics)
        Dim angle As Single
        Dim arrowLength As Single = 10
        Dim arrowDrawingBrush As Drawing.SolidBrush = New Drawing.SolidBrush(PenColor)
        ' Segments whose X values differ by less than 0.001 are treated as vertical. With screen Y
        ' growing downward, π/2 points down and 3π/2 points up.
        If Math.Abs(EndPoint.X - startPoint.X) < 0.001 Then
            If EndPoint.Y > startPoint.Y Then
                angle = CSng(Math.PI / 2.0)
            Else
                angle = CSng(3 * (Math.PI / 2))
            End If
        Else
            angle = CSng(Math.Atan2(EndPoint.Y - startPoint.Y, EndPoint.X - startPoint.X))
        End If
        ' 10 × cos(30°) ≈ 8.66, the distance from the tip to the middle of the back edge. Half of
        ' it, 4.33, shifts the tip forward so the triangle straddles the midpoint.
        Dim segmentLength As Single = arrowLength * CSng(Math.Cos(Math.PI / 6))

        Dim displacement As Single = segmentLength / 2.0F

        Dim xOffset As Single = CSng(displacement * Math.Cos(angle))
        Dim yOffset As Single = CSng(displacement * Math.Sin(angle))

        ' Worked example: for start (0,0) and end (100,0), the angle is 0 and the tip is
        ' (54.33,0). The back corners, 10 units back at ±30°, land at (45.67,5) and (45.67,-5).
        Dim arrowTip As Drawing.PointF = New Drawing.PointF((startPoint.X + EndPoint.X) / 2 + xOffset, (startPoint.Y + EndPoint.Y) / 2 + yOffset)
        Dim arrowCorners() As Drawing.PointF = {arrowTip, New Drawing.PointF(arrowTip.X - arrowLength * CSng(Math.Cos(angle - (Math.PI / 6))), arrowTip.Y - arrowLength * CSng(Math.Sin(angle - (Math.PI / 6)))),
                New Drawing.PointF(arrowTip.X - arrowLength * CSng(Math.Cos(angle + (Math.PI / 6))), arrowTip.Y - arrowLength * CSng(Math.Sin(angle + (Math.PI / 6))))}
        g.FillPolygon(arrowDrawingBrush, arrowCorners)
        arrowDrawingBrush.Dispose()
    End Sub

    Public Overrides Sub Paint(g As Drawing.Graphics, view As Northwoods.Go.GoView)
        If Visible Then
            MyBase.Paint(g, view)
            Using brush As New Drawing.SolidBrush(PenColor)
            Dim p As New Drawing.RectangleF
            If UsageType = TransferPipeLayout_Form.FormUsageEnum.FormUsageENumPCF Then
                ' If no row's JctUniqueIndex matches this pipe, only the base link is painted.
                Dim tempTreeListNode As DevExpress.XtraTreeList.Nodes.TreeListNode = treeList.FindNodeByFieldValue("JctUniqueIndex", PCFObj.PCFUniqueIndex)
                Dim endpoint1 As Drawing.PointF = GetPoint(0)
                Dim endpoint2 As Drawing.PointF = GetPoint(PointsCount - 1)

                If tempTreeListNode IsNot Nothing Then
                    ' A value of -1 in either column means there is no junction on that side.
                    Dim downstreamJctIndex As Integer = CInt(tempTreeListNode.GetValue(downstreamCol))
                    Dim upstreamJctIndex As Integer = CInt(tempTreeListNode.GetValue(upstreamCol))

                    Dim arrowContrary As Boolean = False
                    ' The downstream junction takes precedence. If the last point is farther from
                    ' it than the first point, the points run against the flow and arrows are
                    ' drawn from the last point back to the first. Junction position is the
                    ' top-left corner of its Bounds.
                    If downstreamJctIndex <> -1 Then
                        Dim jctPoint As New Drawing.PointF(CType(tempObjects.Item(downstreamJctIndex), TempJct).Bounds.X, CType(tempObjects.Item(downstreamJctIndex), TempJct).Bounds.Y)
                        If differenceInPoints(endpoint2, jctPoint) > differenceInPoints(endpoint1, jctPoint) Then
                            arrowContrary = True
                        End If
                    ElseIf upstreamJctIndex <> -1 Then
                        Dim jctPoint As New Drawing.PointF(CType(tempObjects.Item(upstreamJctIndex), TempJct).Bounds.X, CType(tempObjects.Item(upstreamJctIndex), TempJct).Bounds.Y)
                        If differenceInPoints(endpoint1, jctPoint) > differenceInPoints(endpoint2, jctPoint) Then
                            arrowContrary = True
                        End If
                    Else
                        ' With neither junction known, no arrows are drawn. Leaving the method
                        ' still disposes the brush through Using.
                        Exit Sub
                    End If

                    If arrowContrary Then
                        ' The inner While skips over consecutive duplicate points by moving the
                        ' loop variable itself, so a zero-length segment never sets an arrow
                        ' direction. A duplicate run that reaches point 0 leaves EndPoint equal to
                        ' startPoint, and that segment is skipped.
                        For index = PointsCount - 1 To 1 Step -1
                            Dim startPoint As Drawing.PointF = GetPoint(index)
                            Dim index2 As Integer = index - 1
                            While index2 > 0 AndAlso startPoint = GetPoint(index2)
                                index -= 1
                                index2 -= 1
                            End While
                            Dim EndPoint As Drawing.PointF = GetPoint(index2)
                            If EndPoint = startPoint Then
                                Continue For
                            Else
                                DrawArrow(startPoint, EndPoint, g)
                            End If
                        Next
                    Else
                        ' Mirror of the reverse loop, walking forward and collapsing duplicates up
                        ' to the last point.
                        For index = 0 To PointsCount - 2
                            Dim startPoint As Drawing.PointF = GetPoint(index)
                            Dim index2 As Integer = index + 1
                            While index2 < PointsCount - 1 AndAlso startPoint = GetPoint(index2)
                                index += 1
                                index2 += 1
                            End While
                            Dim EndPoint As Drawing.PointF = GetPoint(index2)
                            If EndPoint = startPoint Then
                                Continue For
                            Else
                                DrawArrow(startPoint, EndPoint, g)
                            End If
                        Next
                    End If
                End If

            Else
                ' Each point gets a 4×4 square centred on it.
                For j = 0 To PointsCount - 1
                    Dim point2 As Drawing.PointF = GetPoint(j)
                    p.X = point2.X - 2
                    p.Y = point2.Y - 2
                    p.Width = 4
                    p.Height = 4
                    g.FillRectangle(brush, p)
                    If VisibleText Then
                        If UsageType = TransferPipeLayout_Form.FormUsageEnum.FormUsageENumCNF Then
                            ' Reads PCFPoints at the same index as the link point, so PCFPoints
                            ' needs at least PointsCount entries.
                            g.DrawString(PCFObj.PCFPoints.Item(j).DisplayInfo, fnt, Drawing.Brushes.Black, point2.X + 4, point2.Y - 4)
                        End If
                    End If
                Next
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Selection widens the pen to 4 and switches it to the view's primary selection colour.
    ''' OnLostSelection reverses both changes.
    ''' </summary>
    Public Overrides Sub OnGotSelection(selection As Northwoods.Go.GoSelection)
        MyBase.OnGotSelection(selection)
        Selected = True
        PenWidth = 4
        If PenColor <> selection.View.PrimarySelectionColor Then PenColor = selection.View.PrimarySelectionColor ' Selected Pipe Color

        ' While DiagramWS is not focused, the visual change still happens but no event is raised.
        If FORMWorkspace.DiagramWS.Focused Then RaiseEvent SelectionGot(Me, PCFObj)
    End Sub
    Public Overrides Sub OnLostSelection(sel As Northwoods.Go.GoSelection)
        MyBase.OnLostSelection(sel)
        PenWidth = 1
        If PenColor <> DefaultColor Then PenColor = DefaultColor
        Selected = False
        If FORMWorkspace.DiagramWS.Focused Then RaiseEvent SelectionLost(Me, PCFObj)
    End Sub
End Class

''' <summary>
''' Junction image with the same selection events as TempPipe. It shows selection by drawing an
''' outline instead of recolouring.
''' </summary>
Friend Class TempJct
    Inherits Northwoods.Go.GoImage

    Friend Event SelectionGot(Gobj As Northwoods.Go.GoObject, Pobj As PCFObject)
    Friend Event SelectionLost(Gobj As Northwoods.Go.GoObject, Pobj As PCFObject)
    Friend Property PCFObj As PCFObject
    Friend Property OriginalJunctionType As GlobalDeclarations.JunctionTypeEnum = CType(-1, GlobalDeclarations.JunctionTypeEnum)
    Private mVarDefaultColor As Drawing.Color = Drawing.Color.Gray
    ''' <summary>
    ''' Unlike TempPipe, the setter does not change anything drawn, and Paint does not read this
    ''' colour.
    ''' </summary>
    Friend Property DefaultColor() As Drawing.Color
        Get
            Return mVarDefaultColor
        End Get
        Set(ByVal value As Drawing.Color)
            mVarDefaultColor = value
        End Set
    End Property
    Friend Property Selected As Boolean = False
    Friend Property UsageType As TransferPipeLayout_Form.FormUsageEnum

    Public Sub New(usage As TransferPipeLayout_Form.FormUsageEnum)
        Resizable = Not True
        Movable = Not True
        UsageType = usage
    End Sub

    Public Overrides Sub Paint(g As Drawing.Graphics, view As Northwoods.Go.GoView)
        If Visible Then

            MyBase.Paint(g, view)

            ' The outline is the image's own Bounds, stroked in the view's primary selection
            ' colour over the picture.
            If Selected Then
                Dim r As Drawing.RectangleF = Bounds
                Using selectionPen As New Drawing.Pen(view.PrimarySelectionColor)
                    g.DrawRectangle(selectionPen, r.X, r.Y, r.Width, r.Height)
                End Using
            End If

        End If
    End Sub

    ''' <summary>
    ''' Adds only the base handles.
    ''' </summary>
    Public Overrides Sub AddSelectionHandles(sel As Northwoods.Go.GoSelection, selectedObj As Northwoods.Go.GoObject)
        MyBase.AddSelectionHandles(sel, selectedObj)

    End Sub

    ''' <summary>
    ''' Changes only the Selected flag, which Paint reads. As with TempPipe, the event is raised
    ''' only while DiagramWS has focus.
    ''' </summary>
    Public Overrides Sub OnGotSelection(selection As Northwoods.Go.GoSelection)
        MyBase.OnGotSelection(selection)
        Selected = True
        If FORMWorkspace.DiagramWS.Focused Then RaiseEvent SelectionGot(Me, PCFObj)
    End Sub
    Public Overrides Sub OnLostSelection(sel As Northwoods.Go.GoSelection)
        MyBase.OnLostSelection(sel)
        Selected = False
        If FORMWorkspace.DiagramWS.Focused Then RaiseEvent SelectionLost(Me, PCFObj)
    End Sub
End Class
