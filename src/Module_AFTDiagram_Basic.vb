' Geometry helpers convert screen points to diagram document coordinates, find rectangle centers,
' clip lines to rectangle edges, measure distances and test segment crossings. AFTDiagramLabel is
' a GoText label owned by a pipe or junction. It gives that object a context menu and paints an
' optional colored prefix to the left of its text. It also keeps an undoable position along a
' labeled link. AFTDiagramHexLink is a stroke that, when it has two points, draws a two-color
' dashed line.
Imports C1.C1Excel
Imports Northwoods.Go
Imports System.Xml.Serialization

Imports DevExpress.XtraNavBar
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text.Json
Imports System.Dynamic
Imports System.Runtime.InteropServices.ComTypes


Module AFTView_Routines


    ''' <summary>
    ''' PointToClient first makes the screen coordinates relative to the view control, then
    ''' ConvertViewToDoc applies the view's scroll position and scale to give document coordinates.
    ''' </summary>
    Friend Function TranslateDiagramPoint(ByVal x As Integer, ByVal y As Integer, ByVal GoView As AFTDiagram) As PointF
        Dim p1 As Point
        Dim p2 As Point

        p1 = New Point(x, y)
        p2 = GoView.PointToClient(p1)
        Return GoView.ConvertViewToDoc(p2)

    End Function

    Friend Function Centerf(rectf As Workspace_Mod.AFTBounds) As PointF
        ' The center is built as an integer Point before it widens to PointF, so both coordinates
        ' come out as whole numbers.
        Return New Point(rectf.Left + (rectf.Right - rectf.Left) / 2, rectf.Top + (rectf.bottom - rectf.Top) / 2)
    End Function

    Friend Function Centerf(rectf As System.Drawing.RectangleF) As PointF
        Return New Point(rectf.Left + (rectf.Right - rectf.Left) / 2, rectf.Top + (rectf.Bottom - rectf.Top) / 2)
    End Function

    ''' <summary>
    ''' The infinite line through CenterP and EndP is cut against the line of each side, and the hit
    ''' nearest EndP is kept. Example: for rect (0,0,10,10), CenterP (5,5) and EndP (20,5), the
    ''' right side gives (10,5) and the left side (0,5); (10,5) is 10 from EndP, so it is returned.
    ''' </summary>
    Friend Function LineIntersectsRectangleAtPoint(ByVal rect As RectangleF, ByVal CenterP As PointF, ByVal EndP As PointF) As PointF
        ' Make a list of the line segments.
        Dim pt As PointF
        Dim intersections As New List(Of PointF)
        Dim rect2 As RectangleF = rect
        Dim mindist As Single
        Dim lastdist As Single
        Dim minIntersection As PointF
        ' RectangleF.Contains excludes the right and bottom edges, and float error can put a hit
        ' just outside, so hits are tested against a copy grown by 1 on every side.
        rect2.Inflate(1, 1)
        ' Find the intersections with each side.
        pt = LinesIntersect(rect.Right, rect.Top, rect.Right, rect.Bottom, CenterP.X, CenterP.Y, EndP.X, EndP.Y)
        If rect2.Contains(pt) Then intersections.Add(pt)

        pt = LinesIntersect(rect.Left, rect.Bottom, rect.Right, rect.Bottom, CenterP.X, CenterP.Y, EndP.X, EndP.Y)
        If rect2.Contains(pt) Then intersections.Add(pt)

        pt = LinesIntersect(rect.Left, rect.Top, rect.Right, rect.Top, CenterP.X, CenterP.Y, EndP.X, EndP.Y)
        If rect2.Contains(pt) Then intersections.Add(pt)

        pt = LinesIntersect(rect.Left, rect.Top, rect.Left, rect.Bottom, CenterP.X, CenterP.Y, EndP.X, EndP.Y)
        If rect2.Contains(pt) Then intersections.Add(pt)

        ' If no hit was added, minIntersection keeps its default value and (0,0) is returned.
        mindist = Single.MaxValue
        For Each pt In intersections
            lastdist = (AFTView_Routines.Distance(pt, EndP))
            If lastdist < mindist Then
                mindist = lastdist
                minIntersection = pt
            End If
        Next

        Return minIntersection

    End Function

    Friend Function Distance(p1 As PointF, p2 As PointF) As Double
        Return Math.Sqrt((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y))
    End Function

    Public Function Distance3D(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double) As Double
        Dim dx As Double = x2 - x1
        Dim dy As Double = y2 - y1
        Dim dz As Double = z2 - z1
        Return (Math.Sqrt(dx * dx + dy * dy + dz * dz))
    End Function


    Friend Function GetPointOnLine(LineStart As PointF, LineEnd As PointF, distanceFromLineStart As Single) As PointF
        Dim linelen As Single
        Dim part As Single
        Dim ret As PointF
        Try
            linelen = Distance(LineStart, LineEnd)
            ' part is the fraction of the line's length. Example: start (0,0), end (10,0) and
            ' distance 4 give part 0.4 and the point (4,0); distances above the length or below
            ' zero extrapolate beyond the ends.
            part = distanceFromLineStart / linelen
            ret = New PointF((1 - part) * LineStart.X + part * LineEnd.X, (1 - part) * LineStart.Y + part * LineEnd.Y)
            Return ret
        Catch ex As Exception
            Return LineStart
        End Try


    End Function

    ''' <summary>
    ''' Intersects the infinite line through (X1,Y1)-(X2,Y2) with the one through (A1,B1)-(A2,B2).
    ''' The point is not limited to either segment. Parallel or coincident lines return
    ''' PointF.Empty, which callers receive as (0,0).
    ''' </summary>
    Private Function LinesIntersect(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal A1 As Single, ByVal B1 As Single, ByVal A2 As Single, ByVal B2 As Single) As PointF
        Dim dx1 As Single
        Dim dy1 As Single
        Dim dx2 As Single
        Dim dy2 As Single
        Dim denominator As Single
        Dim t1 As Single
        Dim t2 As Single
        ' Build vectors V1 = P2 - P1 and V2 = Q2 - Q1.
        dx1 = X2 - X1
        dy1 = Y2 - Y1
        dx2 = A2 - A1
        dy2 = B2 - B1
        denominator = dx2 * dy1 - dy2 * dx1
        ' See if the lines are parallel.
        If denominator = 0 Then
            Return PointF.Empty
        End If

        t1 = (dx1 * (B1 - Y1) + dy1 * (X1 - A1)) / denominator
        t2 = (dx2 * (Y1 - B1) + dy2 * (A1 - X1)) / -denominator
        ' t2 is the fraction along the first line, so the point is P1 + t2*V1. Example: side
        ' (10,0)-(10,10) against (5,5)-(20,5) gives denominator 150, t2 = 0.5 and the point
        ' (10,5).
        Return New PointF(X1 + t2 * dx1, Y1 + t2 * dy1)

    End Function


    ''' <summary>
    ''' Returns True if the line from pt1 to pt2 intersect the active rectangle. 
    ''' </summary>
    ''' <param name="pt1">The start point of the line</param>
    ''' <param name="pt2">The end point of the line.</param>
    ''' <param name="rect">Rectangle to check against</param>
    ''' <returns>True if line intersects the rectangle in any way.</returns>
    Friend Function SegemntIntersectsRectangle(ByVal pt1 As PointF, ByVal pt2 As PointF, ByVal rect As RectangleF) As Boolean
        ' Each of the four sides is tested as a bounded segment, and the first crossing returns
        ' True. A segment lying wholly inside the rectangle crosses no side and yields False, as
        ' does one that only overlaps a side while parallel to it.
        If SegmentsIntersect(pt1.X, pt1.Y, pt2.X, pt2.Y, rect.Left, rect.Top, rect.Left, rect.Bottom) Then Return True
        If SegmentsIntersect(pt1.X, pt1.Y, pt2.X, pt2.Y, rect.Left, rect.Top, rect.Right, rect.Top) Then Return True
        If SegmentsIntersect(pt1.X, pt1.Y, pt2.X, pt2.Y, rect.Right, rect.Top, rect.Right, rect.Bottom) Then Return True
        If SegmentsIntersect(pt1.X, pt1.Y, pt2.X, pt2.Y, rect.Left, rect.Bottom, rect.Right, rect.Bottom) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' t1 is the fraction along the second segment (A,B) and t2 the fraction along the first (X,Y).
    ''' Both must lie in 0..1 for the segments to meet. Parallel segments, including collinear
    ''' overlapping ones, give False.
    ''' </summary>
    Friend Function SegmentsIntersect(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal A1 As Single, ByVal B1 As Single, ByVal A2 As Single, ByVal B2 As Single) As Boolean
        Dim dx1 As Single
        Dim dy1 As Single
        Dim dx2 As Single
        Dim dy2 As Single
        Dim denominator As Single
        Dim t1 As Single
        Dim t2 As Single
        ' Build vectors V1 = P2 - P1 and V2 = Q2 - Q1.
        dx1 = X2 - X1
        dy1 = Y2 - Y1
        dx2 = A2 - A1
        dy2 = B2 - B1

        ' See if the lines are parallel.
        denominator = dx2 * dy1 - dy2 * dx1
        If denominator = 0 Then Return False

        ' The lines are not parallel.
        ' Find t1 and t2.
        t1 = (dx1 * (B1 - Y1) + dy1 * (X1 - A1)) / denominator
        ' This denominator equals -denominator, so t2 uses the same determinant as t1 with the
        ' sign flipped.
        t2 = (dx2 * (Y1 - B1) + dy2 * (A1 - X1)) / (dx1 * dy2 - dy1 * dx2)
        ' Return true if the segments intersect.
        Return (t1 >= 0) And (t1 <= 1) And (t2 >= 0) And (t2 <= 1)
    End Function

End Module

''' <summary>
''' A text label attached to a pipe or junction through ParentObj. It is painted only in its own
''' view or the renumber view. A second, colored text can be drawn immediately to its left. When it
''' sits on a labeled link, its Segment, SegmentPercentage, Offset and ConnectionColor are recorded
''' through GoDiagram change events so undo and redo can restore them.
''' </summary>
<Serializable()> Class AFTDiagramLabel
    Inherits Northwoods.Go.GoText
    Implements IAFTLabel

    Friend Property Tag As String
    Friend Property SCLabelText As String = ""
    Friend Property SCLabelColor As Color
    Friend Property ViewName As String
    Friend Property ParentObj As AFTDiagramObject
    ''' <summary>
    ''' A screen-based Graphics kept per label and used only to measure SCLabelText, both when
    ''' painting it and when widening the paint bounds.
    ''' </summary>
    Private MeasureStringGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
    Public Sub New(Parent As AFTDiagramObject)
        ParentObj = Parent
        Me.Alignment = GoObject.MiddleLeft
        Me.Bordered = True
        Me.Copyable = False
        Me.Deletable = False
        Me.Editable = True
        Me.Text = "label"
        Me.TextColor = Color.Black
        Me.TransparentBackground = True
        Me.AutoResizes = True
        Me.Multiline = True
        Me.ResizesRealtime = True
        Me.Height = 16
        Me.Width = 5
        Me.AutoRescales = False
        ' Several properties are set twice. The later values win, so the label ends up unbordered,
        ' not editable and top-left aligned.
        Me.AutoResizes = True
        Me.Bordered = False
        Me.Editable = False
        Me.Movable = True
        Me.Multiline = True
        Me.Resizable = True
        Me.Alignment = GoObject.TopLeft
        Me.Top = 0
        Me.Left = 0
        Me.TransparentBackground = True
        Me.Wrapping = False
        Me.Selectable = True
        Me.ViewName = "DiagramWS"

    End Sub    'New

#Region " printing "

    'GOs visible property is tied to its printble property...
    Public Overrides Property Printable() As Boolean
        Get
            ' Printing follows visibility, so a hidden label is never printed whatever Printable
            ' was set to.
            Return Me.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Printable = value
        End Set
    End Property
    ''' <summary>
    ''' Left empty so that selecting the label shows no selection handles.
    ''' </summary>
    Public Overrides Sub AddSelectionHandles(ByVal sel As GoSelection, ByVal selectedObj As GoObject)
    End Sub

    Protected Overrides Sub OnBoundsChanged(ByVal old As System.Drawing.RectangleF)
        MyBase.OnBoundsChanged(old)
    End Sub

    Public Overrides Function GetContextMenuStrip(view As GoView) As ContextMenuStrip
        ' This parses as (view.Name = "DiagramWS") = False, so every other view gets Nothing and
        ' no menu.
        If view.Name = "DiagramWS" = False Then Exit Function

        Dim cms As New ContextMenuStrip

        ' Both properties entries call OpenObject, which uses the same path as a double-click.
        If TypeOf Me.ParentObj Is AFTView_Pipe Then
            cms.Items.Add("Pipe Properties...", My.Resources.Resources.aft16_PipeNotSelect, AddressOf Me.OpenObject)
        End If

        If TypeOf Me.ParentObj Is AFTView_Junction Then
            cms.Items.Add("Junction Properties...", My.Resources.Resources.aft16_jctnotSelect, AddressOf Me.OpenObject)
        End If

        cms.Items.Add("-")

        ' label Aligment menu
        If TypeOf Me.ParentObj Is AFTView_Junction Then

            ' The alignment submenu is offered only for junction labels. Every item calls the
            ' junction's AlignAFTLabel, so that handler has to tell the items apart by its sender.
            Dim objCtl As AFTView_Junction = Me.ParentObj
            Dim sub1 As ToolStripMenuItem
            sub1 = New ToolStripMenuItem("Align Label", Transparent(My.Resources.aft16_Align9TopLeft))

            sub1.DropDownItems.Add("Top Left", Transparent(My.Resources.aft16_Align9TopLeft), AddressOf objCtl.AlignAFTLabel)
            sub1.DropDownItems.Add("Top Center", Transparent(My.Resources.aft16_Align9TopCenter), AddressOf objCtl.AlignAFTLabel)
            sub1.DropDownItems.Add("Top Right", Transparent(My.Resources.aft16_Align9TopRight), AddressOf objCtl.AlignAFTLabel)
            sub1.DropDownItems.Add("-")

            sub1.DropDownItems.Add("Middle Left", Transparent(My.Resources.aft16_Align9MiddleLeft), AddressOf objCtl.AlignAFTLabel)
            sub1.DropDownItems.Add("Middle Right", Transparent(My.Resources.aft16_Align9MiddleRight), AddressOf objCtl.AlignAFTLabel)
            sub1.DropDownItems.Add("-")

            sub1.DropDownItems.Add("Bottom Left", Transparent(My.Resources.aft16_Align9BottomLeft), AddressOf objCtl.AlignAFTLabel)
            sub1.DropDownItems.Add("Bottom Center", Transparent(My.Resources.aft16_Align9BottomCenter), AddressOf objCtl.AlignAFTLabel)
            sub1.DropDownItems.Add("Bottom Right", Transparent(My.Resources.aft16_Align9BottomRight), AddressOf objCtl.AlignAFTLabel)
            cms.Items.Add(sub1)
        End If

        ' Offered for every parent type; ResetLabel acts only when the parent is a pipe or a
        ' junction.
        cms.Items.Add("Reset Label Location", Transparent(My.Resources.aft16_Control_Button_Reset), AddressOf Me.ResetLabel)

        cms.RenderMode = ToolStripRenderMode.System


        Return cms
    End Function

    ''' <summary>
    ''' Changes the passed bitmap in place and returns that same instance, with the pink key color
    ''' made transparent.
    ''' </summary>
    Public Function Transparent(bmp As Bitmap) As Bitmap
        bmp.MakeTransparent(Color.FromArgb(255, 174, 201))  'slightly more purple pink
        Return bmp
    End Function

    ''' <summary>
    ''' Builds event args that carry this label as the object and hands them to the workspace form's
    ''' double-click handler, with no sender.
    ''' </summary>
    Public Sub OpenObject()
        Dim e As Northwoods.Go.GoObjectEventArgs
        e = New GoObjectEventArgs(Me, New Northwoods.Go.GoInputEventArgs)
        GlobalDeclarations.FORMWorkspace.vw_ObjectDoubleClicked(Nothing, e)
    End Sub

    Public Sub ResetLabel()
        If TypeOf Me.ParentObj Is AFTView_Pipe Then
            ' The model object's default-location flag is set before its label refresh is called.
            ' Other parent types are left unchanged.
            CType(Me.ParentObj, AFTView_Pipe).AFTPipe.WSLabelDefaultLocation = True
            CType(Me.ParentObj, AFTView_Pipe).AFTPipe.UpdateLabel(True)
        End If
        If TypeOf Me.ParentObj Is AFTView_Junction Then
            CType(Me.ParentObj, AFTView_Junction).AFTJunction.WSLabelDefaultLocation = True
            CType(Me.ParentObj, AFTView_Junction).AFTJunction.UpdateJctLabel(True)
        End If

    End Sub

    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
        Try
            ' Any other view draws nothing. Exceptions raised while painting are swallowed, so a
            ' failure leaves the label unpainted but does not stop the view.
            If view.Name = ViewName Or view.Name = GlobalDeclarations.FORMWorkspace.DiagramRenumber.Name Then
                If Me.ParentObj Is Nothing Then
                Else

                End If

                If SCLabelText <> "" Then
                    Dim SLS As SizeF = Me.MeasureStringGraphics.MeasureString(SCLabelText, Font)
                    ' The prefix is right-aligned against the label's left edge: its measured
                    ' width is subtracted from Left, and it is lifted half a unit.
                    g.DrawString(SCLabelText, Me.Font, New SolidBrush(SCLabelColor), New PointF(Me.Left - SLS.Width, Me.Top - 0.5))
                End If

                If SCLabelText = "" And Me.Text = "" Then
                    'Dont paint it.
                Else
                    ' The base text is skipped only when both the prefix and the main text are
                    ' empty.
                    MyBase.Paint(g, view)
                End If
            End If


        Catch ex As Exception
        End Try

    End Sub

    Public Overrides Function ExpandPaintBounds(rect As RectangleF, view As GoView) As RectangleF
        If SCLabelText = "" Then
            'no need to inflate rect
        Else
            ' Inflate adds the amount to each side, so bounds grow by twice the prefix width both
            ' left and right. A 30-wide prefix widens them by 60 each way, which covers the area
            ' drawn left of the label.
            rect.Inflate(MeasureStringGraphics.MeasureString(SCLabelText, Font).Width * 2, 0)
        End If
        Return MyBase.ExpandPaintBounds(rect, view)
    End Function

#End Region

#Region "New Label for small circles on link or byLeft"
    ''' <summary>
    ''' Gives the point a fraction of the way along one segment of the label's link. Segment is
    ''' clamped to 0..PointsCount-2, and SegmentPercentage runs 0 to 100. Example: points
    ''' (0,0),(100,0),(100,50) with the default Segment 3 clamp to segment 1, and 50 percent gives
    ''' (100,25). Without a link, or with fewer than two points, the label's center is used.
    ''' </summary>
    Friend ReadOnly Property LinkLabelConnectionPoint As PointF Implements IAFTLabel.LinkLabelConnectionPoint
        Get
            Dim ll As GoLabeledLink = Me.LabeledLink
            If ll IsNot Nothing Then
                Dim lnk As GoLink = ll.RealLink
                If lnk IsNot Nothing Then
                    Dim sgmt As Integer
                    Dim pct As Single
                    Dim cnt As Integer = lnk.PointsCount
                    Dim p1 As PointF
                    Dim p2 As PointF
                    If cnt < 2 Then
                        Return Me.Center
                    End If
                    sgmt = Me.Segment
                    If sgmt >= cnt - 1 Then
                        sgmt = cnt - 2
                    End If
                    If sgmt < 0 Then
                        sgmt = 0
                    End If
                    p1 = lnk.GetPoint(sgmt)
                    p2 = lnk.GetPoint(sgmt + 1)
                    pct = SegmentPercentage
                    Return New PointF(p1.X + (p2.X - p1.X) * pct / 100, p1.Y + (p2.Y - p1.Y) * pct / 100)
                End If
            End If
            Return Me.Center
        End Get
    End Property
    Friend ReadOnly Property LabeledLink() As GoLabeledLink
        Get
            Try
                ' The label may be a direct child of the labeled link or one level deeper. When
                ' Parent is Nothing, reading Parent.Parent throws, and the Catch turns that into
                ' Nothing.
                If TypeOf Me.Parent Is GoLabeledLink Then Return Me.Parent
                If TypeOf Me.Parent.Parent Is GoLabeledLink Then Return Me.Parent.Parent
            Catch ex As Exception
                Return Nothing
            End Try

            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Change subhints recorded by the setters below and read back in ChangeValue. They must stay
    ''' distinct from each other and from base GoText hints, because any hint that matches one of
    ''' them is taken before Case Else can pass it to the base class.
    ''' </summary>
    Friend Const ChangedOffset As Integer = 13214
    Friend Const ChangedSegment As Integer = 13215
    Friend Const ChangedSegmentPercentage As Integer = 13216
    Friend Const ChangedConnectionColor As Integer = 13217
#Region "Segment Offset Properties"
    Private myOffset As SizeF = New SizeF(0, 0)
    Friend Property Offset() As SizeF Implements IAFTLabel.Offset
        Get
            Return Me.myOffset
        End Get
        Set(ByVal value As SizeF)
            Dim old As SizeF
            old = myOffset
            If old.Equals(value) Then Return
            myOffset = value
            ' Setting an equal value returns early, so no change is recorded. Old and new sizes
            ' travel in the event's rectangle slots via MakeRect and come back through GetSize.
            Me.Changed(ChangedOffset, 0, Nothing, MakeRect(old), 0, Nothing, MakeRect(value))
        End Set
    End Property
    ''' <summary>
    ''' The default of 3 is clamped to the link's last segment whenever the link has fewer points.
    ''' </summary>
    Private mySegment As Integer = 3
    Friend Property Segment() As Integer Implements IAFTLabel.Segment
        Get
            Return Me.mySegment
        End Get
        Set(ByVal value As Integer)
            Dim old As Integer
            old = Me.mySegment
            If old = value Then Return
            Me.mySegment = value
            Me.Changed(ChangedSegment, old, Nothing, GoObject.NullRect, value, Nothing, GoObject.NullRect)
        End Set
    End Property
    Private mySegmentPercentage As Single = 50.0F
    Friend Property SegmentPercentage() As Single Implements IAFTLabel.SegmentPercentage
        Get
            Return Me.mySegmentPercentage
        End Get
        Set(ByVal value As Single)
            Dim old As Single
            old = Me.mySegmentPercentage
            If old = value Then Return
            Me.mySegmentPercentage = value
            ' Percentages also travel in the rectangle slots and are read back with GetFloat.
            Me.Changed(ChangedSegmentPercentage, 0, Nothing, MakeRect(old), 0, Nothing, MakeRect(value))
        End Set
    End Property
#End Region
#Region "Property ConnectionColor"
    Private myConnectionColor As Color = Color.Gray
    Friend Property ConnectionColor() As Color
        Get
            Return Me.myConnectionColor
        End Get
        Set(ByVal value As Color)
            Dim old As Color
            old = Me.myConnectionColor
            If old.Equals(value) Then Return
            Me.myConnectionColor = value
            ' Colors are passed as objects in the event's value slots instead of the numeric or
            ' rectangle slots.
            Me.Changed(ChangedConnectionColor, 0, old, GoObject.NullRect, 0, value, GoObject.NullRect)
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Undo and redo call this with the recorded event. Each of the four custom hints reassigns its
    ''' property from the old or new value, and every other hint goes to GoText.
    ''' </summary>
    Public Overrides Sub ChangeValue(ByVal e As GoChangedEventArgs, ByVal undo As Boolean)
        Select Case e.SubHint
            Case ChangedOffset
                Me.Offset = e.GetSize(undo)
            Case ChangedSegment
                Me.Segment = e.GetInt(undo)
            Case ChangedSegmentPercentage
                Me.SegmentPercentage = e.GetFloat(undo)
            Case ChangedConnectionColor
                Dim o As Object = e.GetValue(undo)
                ' A Nothing value is restored as the default Color.
                Me.ConnectionColor = If(o Is Nothing, Nothing, CType(o, Color))
            Case Else
                MyBase.ChangeValue(e, undo)
        End Select
    End Sub
#End Region
End Class

''' <summary>
''' A stroke that paints its base line and, when it has exactly two points, overlays an alternating
''' sky-blue and tomato dashed line between them.
''' </summary>
Class AFTDiagramHexLink
        Inherits GoStroke
        Public Sub New()
            MyBase.new()
        End Sub
        Friend Property ParentAFTDiagramHexLink() As AFTDiagramHexLink

        Public Overrides Sub Paint(g As System.Drawing.Graphics, view As GoView)

        ' Painting stops when a parent is assigned and hidden. Without a parent the stroke always
        ' paints.
        If Me.ParentAFTDiagramHexLink Is Nothing Then
            'just paint it
        Else
            If Me.ParentAFTDiagramHexLink.Visible = False Then
                Exit Sub
            End If
        End If

        Dim pn As New System.Drawing.Pen(Brushes.SkyBlue)
        Dim Active_JPen As New System.Drawing.Pen(Brushes.Tomato)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' Both pens scale with the view's DocScale, so the line keeps the same width relative to
        ' the document at any zoom.
        pn.Width = (3.0F * CSng(view.DocScale))
        Active_JPen.Width = (3.0F * CSng(view.DocScale))
        pn.DashStyle = Drawing2D.DashStyle.Custom
        ' GDI+ dash lengths and offsets are multiples of the pen width. With width 3 at scale 1,
        ' each dash and gap is 12 units, and the offset of 4 shifts the sky-blue dashes into the
        ' tomato pen's gaps.
        pn.DashPattern = New Single() {4, 4}
        pn.DashOffset = 4
        Active_JPen.DashStyle = Drawing2D.DashStyle.Custom
        Active_JPen.DashPattern = New Single() {4, 4}


        MyBase.Paint(g, view)
        ' Only a two-point stroke gets the dashed overlay; strokes with more points show only the
        ' base stroke.
        If (Me.PointsCount = 2) Then
            g.DrawLine(pn, Me.GetPoint(0), Me.GetPoint(1))
            g.DrawLine(Active_JPen, Me.GetPoint(0), Me.GetPoint(1))
        End If

    End Sub

End Class
