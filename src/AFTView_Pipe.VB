Imports System.Drawing.Drawing2D
Imports Northwoods.Go
Imports Northwoods.Go.GoObject

<Serializable()> Friend Class AFTView_Pipe
    Inherits GoLabeledLink
    '' NOTE: It is a label on a link, so the attributes are in a pipe_cls object within this view_pipe object
    ' DiagramVRLabel - This is stored in DiagramVR, points to the label in AFTView_Pipe in DiagramWS.
    ' AFTPipe - is the Actual Pipe object, with magnitude, etc.

    Implements AFTDiagramObject
    Friend Property DiagramVRLabel As AFTDiagramLabel
    Friend Property VisibleInLayer As Boolean

    Friend Property AFTJunction As JunctionCommon Implements AFTDiagramObject.AFTJunction
        Get
            Return New JunctionCommon
        End Get
        Set(ByVal value As JunctionCommon)
        End Set
    End Property

    Friend Property Point2DOriginal As SortedDictionary(Of Integer, PointF) = New SortedDictionary(Of Integer, PointF)
    Friend Property ColorMapColor As Color = Color.DarkGray
    Friend Property ColorMapDashStyle As DashStyle = DashStyle.Solid
    Friend Property ColorMapLineThickness As Integer = 3

    Private mAFTPipe As Pipe_Cls
    Private mAFTLabelAlign As AFTDiagramAlign
    Friend AFTAnchoredAnnotation As AFTView_Annotation

    Public Overloads Overrides Function CreateRealLink() As GoLink
        Return New AFTDiagramPipeRealLink
    End Function

    Public Overrides ReadOnly Property SelectionObject() As Northwoods.Go.GoObject
        Get
            Return RealLink
        End Get
    End Property


    Friend Property AFTPipe As Pipe_Cls Implements AFTDiagramObject.AFTPipe
        Get
            Return mAFTPipe
        End Get
        Set(ByVal value As Pipe_Cls)
            mAFTPipe = value
        End Set
    End Property

    Friend Property AFTJunctionType As JunctionTypeEnum Implements AFTDiagramObject.AFTJunctionType
        Get
        End Get
        Set(ByVal value As JunctionTypeEnum)
        End Set
    End Property

    Friend Property AFTLabel As AFTDiagramLabel Implements AFTDiagramObject.AFTLabel
        Get
            Return Label
        End Get
        Set(ByVal value As AFTDiagramLabel)
        End Set
    End Property

    Friend Property AFTLabelAlign As AFTDiagramAlign Implements AFTDiagramObject.AFTLabelAlign
        Get
            Return mAFTLabelAlign
        End Get
        Set(ByVal value As AFTDiagramAlign)
            mAFTLabelAlign = value
        End Set
    End Property

    Friend ReadOnly Property AFTType() As AFTDiagramObjectType _
                                                           Implements AFTDiagramObject.AFTType
        Get
            Return AFTDiagramObjectType.Pipe
        End Get
    End Property

    Protected Overrides Sub OnBoundsChanged(ByVal old As RectangleF)
        ' change the endpoints
        MyBase.OnBoundsChanged(old)
        If old.Location = Me.Bounds.Location Then
            Exit Sub
        End If
        Try
            If AFTAnchoredAnnotation Is Nothing Then
            Else
                If AFTAnchoredAnnotation.AFTAnnotation.AnchorObjectTag > 0 _
                    And AFTAnchoredAnnotation.AFTAnnotation.AnchorType = Annotation.AnnotationAnchorTypeEnum.Junction Then
                    If PipeObj(PipeIndexFromTag(AFTAnchoredAnnotation.AFTAnnotation.AnchorObjectTag)).GoPipe Is Me Then
                        If FORMWorkspace.DiagramWS.Selection.Contains(AFTAnchoredAnnotation) Then
                            '[Already being moved - dont double move]
                        Else
                            'MOVE ANNOTATION
                            AFTAnchoredAnnotation.Top += Me.Top - old.Top
                            AFTAnchoredAnnotation.Left += Me.Left - old.Left
                            'Move the line
                            AFTAnchoredAnnotation.Line.Top += Me.Top - old.Top
                            AFTAnchoredAnnotation.Line.Left += Me.Left - old.Left
                        End If
                    End If
                End If
            End If
            If AFTPipe Is Nothing Then
            Else
                'Move the follower object if Locked
                'VR labels 
                If AFTPipe.VRLabelX <> -999999 Then AFTPipe.VRLabelX = AFTPipe.VRLabelX + (Me.Left - old.Left)
                If AFTPipe.VRLabelY <> -999999 Then AFTPipe.VRLabelY = AFTPipe.VRLabelY + (Me.Top - old.Top)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Public Sub New(ByVal labelText As String)
        'first in text and other objects
        Dim midText As New GoText
        midText.Selectable = True
        midText.AutoResizes = True
        midText.Editable = False
        midText.Movable = True
        midText.Visible = False
        Me.Movable = True
        Me.MidLabel = midText

        Me.AvoidsNodes = False
        Me.AdjustingStyle = GoLinkAdjustingStyle.[End]
        Me.Style = GoStrokeStyle.Line
        Me.Curviness = 100

        ''LABEL
        Dim l As New AFTDiagramLabel(Me)
        l.Text = labelText
        l.Editable = False
        l.Movable() = True   'move with the Pipe
        Me.Add(l)

        Me.Label.ConnectionColor = Color.Empty

        Me.Label.Bordered = False
        Me.PickableBackground = False
        Me.Label.Offset = New SizeF(0, -20)
        Me.Label.ViewName = "DiagramWS"
        Me.PenColor = Color.Gray


    End Sub

    Public Overloads Overrides Sub SetSpotLocation(ByVal spot As Integer, ByVal newp As PointF)
        MyBase.SetSpotLocation(spot, newp)
    End Sub


    Public Overrides Property Selectable() As Boolean
        Get
            Return MyBase.Selectable
        End Get
        Set(ByVal value As Boolean)
            MyBase.Selectable = value
        End Set
    End Property

    ' declared in GoLabeledLink
    Public Overrides Sub LayoutChildren(ByVal childchanged As Northwoods.Go.GoObject)

        If Me.Initializing Then

            Return
        End If
        MyBase.LayoutChildren(childchanged)

        Dim o As GoObject
        For Each o In Me
            Dim lbl As IAFTLabel = Nothing
            If TypeOf o Is IAFTLabel Then
                lbl = CType(o, IAFTLabel)
            End If
            PositionLinkLabel(lbl, childchanged)

        Next
    End Sub

    Public Function PipeIntersectsRectangle(rect As RectangleF) As Boolean
        Try
            Dim p As New PointF
            Dim aLink As GoStroke
            aLink = Me.RealLink
            rect.Inflate(1, 1)
            Dim PA As PointF
            Dim PB As PointF
            For i = 0 To CType(Me.RealLink, GoStroke).PointsCount - 2
                PA = aLink.GetPoint(i)
                PB = aLink.GetPoint(i + 1)
                If rect.Contains(PA) Or rect.Contains(PB) Then Return True
                'SEGMENTS The above just finds the end points
                If AFTView_Routines.SegemntIntersectsRectangle(PA, PB, rect) Then Return True
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function PipeIsInRectangle(rect As RectangleF) As Boolean
        Try
            Dim p As New PointF
            Dim aLink As GoStroke
            aLink = Me.RealLink
            rect.Inflate(1, 1)
            Dim PA As PointF
            For i = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
                PA = aLink.GetPoint(i)
                If rect.Contains(PA) Then
                Else
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Friend Function AFTGetMinMaxPoints(ByVal p1 As PointF, ByVal p2 As PointF) As PointF()
        Dim xmin As Single
        Dim ymin As Single
        Dim xmax As Single
        Dim ymax As Single

        If p1.X > p2.X Then : xmin = p2.X : xmax = p1.X : Else : xmin = p1.X : xmax = p2.X : End If
        If p1.Y > p2.Y Then : ymin = p2.Y : ymax = p1.Y : Else : ymin = p1.Y : ymax = p2.Y : End If
        If xmin < 0 Then xmin = 0
        If ymin < 0 Then ymin = 0
        If xmax < 0 Then xmax = 0
        If ymax < 0 Then ymax = 0
        Return New PointF() {New PointF(xmin, ymin), New PointF(xmax, ymax)}

    End Function

    'invalidates view to redraw but also resets color
    Public Sub InvalidateViewsResetColor()
        CurrentColor = Nothing
        MyBase.InvalidateViews()
    End Sub

    Private PaintLock As Boolean
    Dim CurrentColor As Color = Color.Empty
    Friend LayerColor As Color = Color.Empty
    Friend LayerThickness As Integer = -1
    Public Sub SetPipeProperties(ByVal view As Northwoods.Go.GoView)

        Dim lnkWdth As Single = 2
        PaintLock = False
        Try
            Dim rect As New GoRectangle
            Dim oldArrowSize As Single

            If MyBase.Initializing Then
                Exit Sub
            End If

            If CurrentColor.IsEmpty Then
                If AFTPipe.PipeColor = Color.Empty Then
                    If Me.Pen.Color <> WorkspacePref.PipeColor Then Me.Pen.Color = WorkspacePref.PipeColor
                Else
                    If Me.Pen.Color <> AFTPipe.PipeColor Then Me.Pen.Color = AFTPipe.PipeColor
                End If
                CurrentColor = Me.Pen.Color
            Else
                If Me.Pen.Color <> CurrentColor Then Me.Pen.Color = CurrentColor
            End If


            '  - Bigger Selected Pipes
            If LayersPipeAndJunctionsInUse Or LayersUseSimplifiedView Then
                If view.Name = FORMWorkspace.DiagramWS.Name Then
                    If view.Selection.Contains(Me) Then
                        Me.Pen.Color = view.PrimarySelectionColor
                        CurrentColor = view.PrimarySelectionColor
                    Else
                        'restore the color
                        If LayersUseSimplifiedView Then
                            Me.Pen.Color = WorkspacePref.PipeColor
                            CurrentColor = WorkspacePref.PipeColor
                        Else
                            Me.Pen.Color = LayerColor
                            CurrentColor = LayerColor
                        End If
                    End If
                End If
            End If


            'Workspace link color of the pipe, if set
            If view.Name = FORMWorkspace.DiagramWS.Name Then
                If AFTPipe Is Nothing Then
                Else
                    If AFTPipe.WkspLinkPipeColor.IsEmpty Then
                    Else
                        Me.Pen.Color = AFTPipe.WkspLinkPipeColor
                    End If
                End If
            End If

            If view.Name = FORMWorkspace.DiagramWS.Name Or view.Name = "DiagramMap" Then
                If view.Selection.Count = 1 And view.Selection.Contains(Me.AFTLabel) Then
                    Me.Pen.Color = view.PrimarySelectionColor
                    PaintLock = True
                End If
                If AFTPipe.PipeThickness = -1 Then
                    Me.Pen.Width = GetPipeThickness(AFTPipe)
                Else
                    Me.Pen.Width = AFTPipe.PipeThickness
                End If

                If LayerThickness > 0 And LayersPipeAndJunctionsInUse Then Me.Pen.Width = LayerThickness
                If LayersUseSimplifiedView Then Me.Pen.Width = 3

                ' - Dotted Line Pipes
                If AFTPipe.ShowOnWorkspace = 5 Then
                    If WorkspacePref.UseClosedSymbols = True And (AFTPipe.ModelStatus = 1 Or AFTPipe.ModelStatus = 3 Or AFTPipe.ModelStatus = 4) Then
                        If AFTPipe.ModelStatus = 1 Or AFTPipe.ModelStatus = 3 Or AFTPipe.ModelStatus = 4 Then
                            Me.Pen.Width = lnkWdth
                            If Me.Pen.DashStyle <> WorkspacePref.ClosedPipeStyle Then Me.Pen.DashStyle = WorkspacePref.ClosedPipeStyle
                        Else
                            If Me.Pen.DashStyle <> Drawing.Drawing2D.DashStyle.Solid Then Me.Pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
                        End If
                    Else    'Closed Symbols OFF
                        If AFTPipe.isJctConnector Then
                            Me.Pen.Width = lnkWdth
                            If Me.Pen.DashStyle <> Drawing.Drawing2D.DashStyle.DashDot Then Me.Pen.DashStyle = Drawing.Drawing2D.DashStyle.DashDot
                        Else
                            If Me.Pen.DashStyle <> Drawing.Drawing2D.DashStyle.Solid Then Me.Pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
                        End If

                    End If

                Else
                    If Me.Pen.DashStyle <> Drawing.Drawing2D.DashStyle.Solid Then Me.Pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
                End If

                '---Visual Runner
            ElseIf view.Name = FORMVisual.DiagramVR.Name Then
                If Me.Pen.Color <> ColorMapColor Then Me.Pen.Color = ColorMapColor
                If DiagramVRLabel Is Nothing Then
                Else
                    If view.Selection.Count = 1 Then
                        If view.Selection.Contains(DiagramVRLabel) Then _
                        Me.Pen.Color = FORMWorkspace.DiagramWS.PrimarySelectionColor
                    End If
                End If
                If Not Me.Pen.Width = ColorMapLineThickness Then Me.Pen.Width = ColorMapLineThickness
                If Not Me.Pen.DashStyle = ColorMapDashStyle Then Me.Pen.DashStyle = ColorMapDashStyle
            Else
            End If
            If WorkspacePref.ArrowsOnPipes > 0 Then
                If AFTPipe.ModelStatus = 1 Or AFTPipe.ModelStatus = 3 Or AFTPipe.ModelStatus = 4 Then
                    Me.ToArrow = True
                    oldArrowSize = (WorkspacePref.ArrowsOnPipes / 100)
                    Me.ToArrowWidth = lnkWdth * oldArrowSize + lnkWdth
                    oldArrowSize = oldArrowSize * 2 / 1.5
                    Me.ToArrowShaftLength = 2 * Me.ToArrowWidth
                    Me.ToArrowLength = 2 * Me.ToArrowWidth
                Else
                    Me.ToArrow = True
                    oldArrowSize = (WorkspacePref.ArrowsOnPipes / 100)
                    Me.ToArrowWidth = (Me.Pen.Width) * oldArrowSize + (Me.Pen.Width)
                    oldArrowSize = oldArrowSize * 2 / 1.5
                    Me.ToArrowShaftLength = 2 * Me.ToArrowWidth
                    Me.ToArrowLength = 2 * Me.ToArrowWidth
                End If
            Else
                Me.ToArrow = False
                Me.ToArrowWidth = 0
                Me.ToArrowShaftLength = 0
                Me.ToArrowLength = 0
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private mColorBlend As System.Drawing.Drawing2D.ColorBlend

    Friend Property ColorBlend() As System.Drawing.Drawing2D.ColorBlend
        Get
            Return mColorBlend
        End Get
        Set(value As System.Drawing.Drawing2D.ColorBlend)
            mColorBlend = value
        End Set
    End Property

    Friend Property SectionCoords As Dictionary(Of Integer, List(Of PointF))
    Friend Property SectionGaps As Dictionary(Of Integer, List(Of PointF))
    Friend Property SectionEnds As Dictionary(Of Integer, List(Of PointF))
    Friend Property SectionTriangles As Dictionary(Of Integer, List(Of PointF()))


    Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As Northwoods.Go.GoView)
        ' ========= PAINT PIPE ***********

        'Draw only visible. If not visible in layer, draw at low layer AND eye ball for this pipe only.
        If view.DocScale < view.PaintGreekScale And Not view.IsPrinting Then
            SetPipeProperties(view)
            If Me.VisibleInLayer Or LayersUseSimplifiedView Or view.Selection.Contains(Me) Then
                MyBase.Paint(g, view)
                If Not VisibleInLayer And Not (FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe _
                                    Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe _
                                    Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModePrepaste) Then

                    g.DrawImageUnscaled(My.Resources.aft16_eyeballDisabled, CInt(AFTLabel.Left + (AFTLabel.Width / 2) - (My.Resources.aft16_eyeballDisabled.Width / 2)), CInt(AFTLabel.Top - 12))
                End If
            End If
        Else
            If view.Name = "DiagramWS" Or view.Name = "DiagramMap" Or view.Name = "DiagramWS|MAG" Then
                SetPipeProperties(view)
                If Me.VisibleInLayer Or LayersUseSimplifiedView Or view.Selection.Contains(Me) Then
                    MyBase.Paint(g, view)
                    If Not VisibleInLayer And Not LayersUseSimplifiedView And Not (FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawSinglePipe _
                                    Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModeDrawMultiplePipe _
                                    Or FORMWorkspace.WorkspaceMode = workspaceModeEnum.workspaceModePrepaste) Then

                        g.DrawImageUnscaled(My.Resources.aft16_eyeballDisabled, CInt(AFTLabel.Left + (AFTLabel.Width / 2) - (My.Resources.aft16_eyeballDisabled.Width / 2)), CInt(AFTLabel.Top - 12))
                    End If
                End If

                'LOCKING BAND AID 2.27/10 - .nET package did not lock patterns
                If Me.Movable = False Then
                    If PaintLock Or FORMWorkspace.ShowLockState = Workspace_Form.ShowLockStateEnum.All Or (FORMWorkspace.ShowLockState = Workspace_Form.ShowLockStateEnum.Selected And AFTPipe.Selected) Then
                        If VisibleInLayer Or LayersUseSimplifiedView Then
                            g.DrawImageUnscaled(FORMWorkspace.LockImage, CInt(Label.Location.X - FORMWorkspace.LockImage.Width - 8), _
                                                                       CInt(Label.Location.Y - 4))
                        End If
                    End If
                End If

                SetPipeProperties(view)
                MyBase.Paint(g, view)

            ElseIf view.Name = "DiagramRenumber" Then
                SetPipeProperties(view)
                'Change color to green on selected pipes- these are the ones that will be renumbered
                Me.Pen.Color = WorkspacePref.PipeColor
                If FORMMDI.Renumberer.OPT_ObjectRenumber_JctOnly.Checked = False Then
                    Dim rectPipeAndLabel As New RectangleF(New PointF(CType(FORMWorkspace.DiagramRenumber, GoView).LastInput.DocPoint.X - 4, CType(FORMWorkspace.DiagramRenumber, GoView).LastInput.DocPoint.Y - 4), New SizeF(6, 6))
                    Dim pickedgocollection As GoCollection = FORMWorkspace.DiagramRenumber.Observed.PickObjectsInRectangle(True, True, rectPipeAndLabel, GoPickInRectangleStyle.AnyIntersectsBounds, Nothing, 10)
                    For Each myGo As GoObject In pickedgocollection
                        If TypeOf myGo Is AFTView_Pipe Then
                            If myGo Is Me Then
                                If PipeIntersectsRectangle(rectPipeAndLabel) Then
                                    Me.Pen.Color = Color.Lime
                                End If
                            End If
                        End If
                    Next
                End If
                If VisibleInLayer() Or LayersUseSimplifiedView Or view.Selection.Contains(Me) Then
                    MyBase.Paint(g, view)
                End If

            Else

            End If


        End If

    End Sub

    Private Sub PositionLinkLabel(ByVal l As IAFTLabel, ByVal childchanged As Northwoods.Go.GoObject)
        If l Is Nothing Then Return

        If l Is childchanged Then
            ' Try to figure out how much the user moved the link
            ' -- just set l.Offset to the closest point on the link
            ' to the link label.  find the segment and the
            ' percentage along that segment that is closest to c.

            Dim c As PointF = childchanged.Center
            Dim aLink As GoStroke = RealLink
            Dim closestDistSquared As Single = 1.0E+21F
            Dim closestPoint As New PointF
            Dim closestSegment As Integer = -1
            Dim PointCount As Integer = aLink.PointsCount
            For i As Integer = 0 To PointCount - 2
                Dim p0 As PointF = aLink.GetPoint(i)
                Dim p1 As PointF = aLink.GetPoint(i + 1)
                Dim pc As PointF
                ' find the point on the segment nearest to the CENTER of the link label
                GoStroke.NearestPointOnLine(p0, p1, _
                            c, pc)
                Dim CurDistSquared As Single = (pc.X - c.X) * (pc.X - c.X) + (pc.Y - c.Y) * (pc.Y - c.Y)
                If CurDistSquared < closestDistSquared Then
                    closestDistSquared = CurDistSquared
                    closestPoint = pc
                    closestSegment = i
                End If
            Next
            ' since the link label's offset and segment information isn't updated
            ' when the user moves the label, we have to do it here
            If closestSegment > -1 Then
                ' assume link label is constrained to moving along the line
                l.Offset = New SizeF(c.X - closestPoint.X, _
                                            c.Y - closestPoint.Y)
                l.Segment = closestSegment
                Dim start As PointF = aLink.GetPoint(closestSegment)
                Dim [end] As PointF = aLink.GetPoint(closestSegment + 1)
                Dim p As PointF = closestPoint ' point on segment nearest to center of label
                Dim segmentlength As Double = Math.Sqrt((start.X - p.X) * (start.X - p.X) + (start.Y - p.Y) * (start.Y - p.Y))
                Dim wholelength As Double = Math.Sqrt((start.X - [end].X) * (start.X - [end].X) + (start.Y - [end].Y) * (start.Y - [end].Y))
                If wholelength <= 0 Then
                    l.SegmentPercentage = 0
                Else
                    l.SegmentPercentage = segmentlength * 100 / wholelength
                End If
            End If
        Else
            ' use link label's offset (from the last time
            ' the user moved the link label by dragging the link)
            ' to decide where to place the link label
            Dim offset As SizeF = l.Offset
            Dim point As PointF = l.LinkLabelConnectionPoint
            CType(l, GoObject).Center = New PointF(point.X + offset.Width, point.Y + offset.Height)
        End If
    End Sub


    Friend Property Text() As String
        Get
            Dim t As GoText = Me.Label
            If t IsNot Nothing Then Return t.Text Else Return ""

        End Get
        Set(ByVal value As String)
            Dim t As GoText = Me.Label
            If t IsNot Nothing Then t.Text = value
        End Set
    End Property


    Friend ReadOnly Property Label As AFTDiagramLabel
        Get
            For Each o As GoObject In Me
                Dim lbl As AFTDiagramLabel = Nothing
                If TypeOf o Is AFTDiagramLabel Then
                    lbl = CType(o, AFTDiagramLabel)
                End If
                If lbl IsNot Nothing Then Return lbl
            Next
            Return New AFTDiagramLabel(Nothing)
        End Get
    End Property

    Private Selected As Boolean
    Public Overrides Sub AddSelectionHandles(ByVal sel As GoSelection, ByVal selectedObj As Northwoods.Go.GoObject)
        Selected = True
        '' I set it here so it will highlight
        If Me.Movable Then MyBase.AddSelectionHandles(sel, selectedObj)
    End Sub

    Public Overloads Overrides Sub OnGotSelection(ByVal selection As GoSelection)
        ' show handles around both the link itself (Path)
        ' and the link label (TextLabel)
        MyBase.OnGotSelection(selection)
        Selected = True
        If Me.Pen.Color <> selection.View.PrimarySelectionColor Then Me.Pen.Color = selection.View.PrimarySelectionColor
        CurrentColor = selection.View.PrimarySelectionColor
    End Sub


    Public Overrides Sub OnLostSelection(ByVal selection As GoSelection)
        MyBase.OnLostSelection(selection)
        Selected = False
        If AFTPipe.PipeColor = Color.Empty Then
            If Me.Pen.Color <> WorkspacePref.PipeColor Then Me.Pen.Color = WorkspacePref.PipeColor
            CurrentColor = WorkspacePref.PipeColor
        Else
            If Me.Pen.Color <> AFTPipe.PipeColor Then Me.Pen.Color = AFTPipe.PipeColor
            CurrentColor = AFTPipe.PipeColor
        End If
    End Sub

    ' Drops the selection state a copy brings over from a selected workspace pipe.
    Friend Sub ClearSelPoints()
        Selected = False
    End Sub

    Friend Sub ShowProperties()
        ' modify properties of pipe
        ShowMessage("Properties for FlowLink NYI", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
    End Sub


    'Find the longest segment
    Friend Function LongestSegment() As Integer
        Dim iSeg As Integer = 0
        Dim dist As Single
        Dim h As Single = 0.0
        For x = 0 To CType(Me.RealLink, GoStroke).PointsCount - 2
            dist = Math.Sqrt((CType(Me.RealLink, GoStroke).GetPoint(x).X - CType(Me.RealLink, GoStroke).GetPoint(x + 1).X) ^ 2 + (CType(Me.RealLink, GoStroke).GetPoint(x).Y - CType(Me.RealLink, GoStroke).GetPoint(x + 1).Y) ^ 2)
            If h < dist Then
                h = dist
                iSeg = x
            End If
        Next
        Return iSeg
    End Function

    Friend Sub InsertPoint(ByVal Points As Integer, ByVal v As AFTDiagram)
        For i = 1 To Points
            If i > 1 Then InsertPoint(v, True) Else InsertPoint(v, False)
        Next
    End Sub

    Friend Sub InsertPoint(ByVal v As AFTDiagram, ByVal useLongestSegment As Boolean)
        ' adds a vertex into the middle of the nearest segment

        If v.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line Then
            Dim segindex As Integer
            Dim aLink As GoStroke = Me.RealLink

            Dim loc As PointF = v.LastInput.DocPoint
            If loc.X >= 0 And loc.Y >= 0 And Not useLongestSegment Then
                segindex = aLink.GetSegmentNearPoint(loc)
            Else
                segindex = LongestSegment()
            End If
            If segindex = -1 Then segindex = 0
            Dim midpoint As New PointF((aLink.GetPoint(segindex).X + aLink.GetPoint(segindex + 1).X) / 2, _
                                       (aLink.GetPoint(segindex).Y + aLink.GetPoint(segindex + 1).Y) / 2)
            aLink.InsertPoint(segindex + 1, midpoint)
        ElseIf v.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal Then
            'ORTHOGONAL
            Dim aLink As GoStroke = Me.RealLink
            Dim p1, p2, p3 As PointF
            If CType(Me.RealLink, GoStroke).PointsCount = 2 Then
                ' in some ORTholink this is the case..  orthogonal- insert a new line
                p1 = aLink.GetPoint(0)
                p2 = aLink.GetPoint(1)
                If p1.Y = p2.Y Then
                    aLink.SetPoints( _
                        New PointF() {p1, New PointF(p1.X, p1.Y + v.GridCellSize.Width + 2), _
                        New PointF(p2.X, p2.Y + v.GridCellSize.Width + 2), p2})
                Else
                    aLink.SetPoints( _
                        New PointF() {p1, New PointF(p1.X + v.GridCellSize.Width + 2, p1.Y), _
                        New PointF(p2.X + v.GridCellSize.Width + 2, p2.Y), p2})
                End If
            ElseIf CType(Me.RealLink, GoStroke).PointsCount > 2 Then
                'Find the longest segment
                Dim LongSeg As Integer = LongestSegment()
                If LongSeg = 0 Then LongSeg = 1 'if it is the first segment, set to the second
                p2 = aLink.GetPoint(LongSeg)
                p1 = aLink.GetPoint(LongSeg - 1)
                p3 = aLink.GetPoint(LongSeg + 1)
                Dim Ridge1 As PointF
                Dim Mid1 As PointF = AFTDiagramPipeRealLink.MidPoint(p1, p2)
                Dim Mid2 As PointF = AFTDiagramPipeRealLink.MidPoint(p2, p3)
                Dim RectMid As RectangleF = AFTDiagram.AFTGetRectangleFrom2Points(Mid1, Mid2)
                '*** find a corner of the rectangle that is not on the link
                Ridge1 = New PointF(RectMid.Left, RectMid.Top)
                If aLink.ContainsPoint(Ridge1) Then
                    Ridge1 = New PointF(RectMid.Right, RectMid.Top)
                    If aLink.ContainsPoint(Ridge1) Then
                        Ridge1 = New PointF(RectMid.Left, RectMid.Bottom)
                        If aLink.ContainsPoint(Ridge1) Then
                            Ridge1 = New PointF(RectMid.Right, RectMid.Bottom)
                            If aLink.ContainsPoint(Ridge1) Then Return
                        End If
                    End If
                End If
                Dim newlist As New List(Of PointF)
                For i = 0 To aLink.PointsCount - 1
                    If i = LongSeg Then
                        newlist.Add(Mid1)
                        newlist.Add(Ridge1)
                        newlist.Add(Mid2)
                    Else
                        newlist.Add(aLink.GetPoint(i))
                    End If
                Next
                aLink.SetPoints(newlist.ToArray)
            End If
        ElseIf v.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then
            '- ISOMETRIC ADD POINT
            Dim l As GoStroke = Me.RealLink
            Dim pi As Integer = l.PointsCount - 2
            Dim mp As PointF = v.LastInput.DocPoint
            pi = l.GetSegmentNearPoint(mp)
            Dim minDist As Single = Single.MaxValue
            Dim currentDist As Single = Single.MaxValue
            For i = 0 To l.PointsCount - 1
                currentDist = AFTView_Routines.Distance(l.GetPoint(i), mp)
                If currentDist < minDist Then
                    minDist = currentDist
                    pi = i
                End If
            Next
            If pi >= l.PointsCount - 1 Then pi = l.PointsCount - 2 'Not at the end. Last segment.

            Dim seedstart As PointF = l.GetPoint(pi)
            Dim seedEnd As PointF = l.GetPoint(pi + 1)
            Dim startpoint As PointF = New PointF(seedstart.X, seedEnd.Y)
            Dim endpoint As PointF = New PointF(seedstart.X, seedEnd.Y)
            Dim pt As PointF = New PointF(((seedstart.X + seedEnd.X) / 2), ((seedstart.Y + seedEnd.Y) / 2))

            pt = CType(FORMWorkspace.DiagramWS.Grid, AFTViewGrid).GetIsoGridPoint(pt)

            CType(Me.RealLink, GoStroke).InsertPoint(pi + 1, pt)
            DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointIndex = pi + 1
            DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointValue = pt
        End If

    End Sub

    <Serializable()> Friend Enum EndSegmentOrientation
        horz = 0
        vert = 1
    End Enum

    Public Function InsertCornerPoint(ByVal v As AFTDiagram, ByVal corner As SegmentCornerEnum, Optional ByVal StartPointIndex As Integer = 0) As EndSegmentOrientation
        ' Inserts a corner point into a pipe.
        '  Must handle TO AND FROM pipes correctly..
        ' must call with startpointindex=0 to being from the FROM END
        '   of a pipe (or unconected pipe) or PointsCount - 1 to insert starting at the two end points of the line 
        '   (pipe to FROM port)

        'For To pipes - reverse order or pass reverse index from caller


        Dim corn As PointF    ' corner point, when found
        Dim p1 As PointF      ' start point of the segment to be subdivided 
        Dim EndPoint As PointF     ' end point of the segment

        Dim corner1 As PointF ' left top "corner" point of rectangle created by 
        '                      line segment's bounding rectangle 
        Dim corner2 As PointF ' right top corner
        Dim corner3 As PointF ' left bottom
        Dim corner4 As PointF ' right lower corner

        Dim cornerTop As PointF     ' top corner not on the link
        Dim cornerBottom As PointF  ' bottom corner not on the link

        Dim newEndSegmentOrientation As EndSegmentOrientation
        Dim aLink As GoStroke = Me.RealLink

        ' Find the bounding rectangle's corner points selected by corner enum
        If corner = SegmentCornerEnum.None Then
            Exit Function
        End If

        p1 = aLink.GetPoint(StartPointIndex)
        EndPoint = aLink.GetPoint(StartPointIndex + 1)
        Dim RectSeg As RectangleF = AFTDiagram.AFTGetRectangleFrom2Points(aLink.GetPoint(StartPointIndex), aLink.GetPoint(StartPointIndex + 1))
        corner1 = New PointF(RectSeg.Left, RectSeg.Top)
        corner2 = New PointF(RectSeg.Right, RectSeg.Top)
        corner3 = New PointF(RectSeg.Left, RectSeg.Bottom)
        corner4 = New PointF(RectSeg.Right, RectSeg.Bottom)

        If aLink.ContainsPoint(corner2) Then 'SWAP
            cornerTop = corner1 'alternate selected point
        Else
            cornerTop = corner2
        End If

        If aLink.ContainsPoint(corner4) Then 'SWAP
            cornerBottom = corner3 'alternate selected point
        Else
            cornerBottom = corner4
        End If

        If corner = SegmentCornerEnum.Bottom Then
            aLink.InsertPoint(1, cornerBottom)
            'checking to see if segment is vertical
            If cornerBottom.X = EndPoint.X Then
                newEndSegmentOrientation = EndSegmentOrientation.vert
            Else
                newEndSegmentOrientation = EndSegmentOrientation.horz
            End If
        Else
            aLink.InsertPoint(1, cornerTop)
            If cornerTop.X = EndPoint.X Then
                newEndSegmentOrientation = EndSegmentOrientation.vert
            Else
                newEndSegmentOrientation = EndSegmentOrientation.horz
            End If
        End If
        Return newEndSegmentOrientation

    End Function
    Friend Sub RemoveExtraVertices()

        Dim ptlist0 As New List(Of PointF)
        For i As Integer = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
            ptlist0.Add(CType(Me.RealLink, GoStroke).GetPoint(i))
        Next
        Dim pblastpoint, p0, pblastpoint1 As PointF
        Dim ptlist As New List(Of PointF)
        p0 = ptlist0.Item(0)
        ptlist.Add(p0)
        For i As Integer = 1 To ptlist0.Count - 2
            pblastpoint = p0
            p0 = ptlist0.Item(i)
            pblastpoint1 = ptlist0.Item(i + 1)
            If pblastpoint.X = p0.X And p0.X = pblastpoint1.X Then
            ElseIf pblastpoint.Y = p0.Y And p0.Y = pblastpoint1.Y Then
            Else
                ptlist.Add(p0)
            End If
        Next
        ptlist.Add(ptlist0.Item(ptlist0.Count - 1))

        CType(Me.RealLink, GoStroke).SetPoints(ptlist.ToArray)

    End Sub

    Friend Sub RemoveExtraVerticies_New()
        If (CType(Me.RealLink, GoStroke).PointsCount <= 2) Then Return

        Dim ptlist0 As New List(Of PointF)
        Dim lstRemoveIndexes As New List(Of Integer)
        For i As Integer = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
            If ptlist0.Contains(CType(Me.RealLink, GoStroke).GetPoint(i)) Then
            Else
                ptlist0.Add(CType(Me.RealLink, GoStroke).GetPoint(i))
            End If
        Next
        For i As Integer = 1 To ptlist0.Count - 2
            Dim A As Single = (ptlist0(i - 1).X - ptlist0(i).X)
            Dim B As Single = (ptlist0(i - 1).Y - ptlist0(i).Y)
            Dim C As Single = (ptlist0(i).X - ptlist0(i + 1).X)
            Dim D As Single = (ptlist0(i).Y - ptlist0(i + 1).Y)
            Dim slope1 As Single = B / A
            Dim slope2 As Single = D / C
            If slope1 = slope2 Then
                lstRemoveIndexes.Add(i)
            End If
        Next
        lstRemoveIndexes.Sort()
        lstRemoveIndexes.Reverse()
        For Each iResult In lstRemoveIndexes
            ptlist0.RemoveAt(iResult)
        Next

        CType(Me.RealLink, GoStroke).SetPoints(ptlist0.ToArray)

    End Sub
    'Makes Orthogonal based vertices
    Friend Sub MakeOrthogonal()
        Dim ptlist0 As New List(Of PointF)
        For n As Integer = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
            ptlist0.Add(CType(Me.RealLink, GoStroke).GetPoint(n))
        Next
        Dim p0, p1 As PointF
        Dim ptlist As New List(Of PointF)
        Dim i As Integer = 0
        For i = 0 To ptlist0.Count - 2
            p0 = ptlist0.Item(i)
            p1 = ptlist0.Item(i + 1)
            ptlist.Add(p0)
            If p0.X = p1.X Then
            ElseIf p0.Y = p1.Y Then
            Else
                ptlist.Add(New PointF(p0.X, p1.Y))
            End If
        Next
        ptlist.Add(ptlist0.Item(ptlist0.Count - 1))

        BatchMode = False
        'if we try to make a ortho while one is already being made
        'like in batchmode, the fuctionality won't work as we are accessing the selectedobj which is global
        SelectedObjs.ClearAllSelections()
        SelectedObjs.AddSelectedPipe(PipeIndexFromTag(Me.AFTPipe.Number))
        SegmentPipes(ptlist.Count - ptlist0.Count, FORMWorkspace.DiagramWS, SegmentCornerEnum.None, False, _
                                                UndoRedoMgr.ActionSetTypeEnum.actionSetMakeOrthog)

        CType(Me.RealLink, GoStroke).SetPoints(ptlist.ToArray)


        SelectedObjs.ClearAllSelections()


        'adds to undo redo
        SelectedObjs.AddSelectedPipe(PipeIndexFromTag(Me.AFTPipe.Number))
        SelectedObjs.SelectionMoved(UndoRedoMgr.ActionSetTypeEnum.actionSetMakeOrthog, False, False)

    End Sub

    'Makes Isometric
    Friend Sub MakeIsometric()
        Dim ptlist0 As New List(Of PointF)
        For n As Integer = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
            ptlist0.Add(CType(Me.RealLink, GoStroke).GetPoint(n))
        Next
        Dim p0, p1 As PointF
        Dim ptlist As New List(Of PointF)
        Dim i As Integer = 0
        For i = 0 To ptlist0.Count - 2
            p0 = ptlist0.Item(i)
            p1 = ptlist0.Item(i + 1)
            ptlist.Add(p0)
            If p0.X = p1.X Then
            ElseIf p0.Y = p1.Y Then
            Else
                ptlist.Add(New PointF(p0.X, p1.Y))
            End If
        Next
        ptlist.Add(ptlist0.Item(ptlist0.Count - 1))

        CType(Me.RealLink, GoStroke).SetPoints(ptlist.ToArray)

    End Sub

    Friend Function CanRemovePoint(ByVal v As AFTDiagram) As Boolean
        ' orthogonal links have to have at least 4 points
        'Added orthogonal 5 for isogrid
        If v.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal Or _
           v.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal5 Then
            Return CType(Me.RealLink, GoStroke).PointsCount > 3
        End If
        Return CType(Me.RealLink, GoStroke).PointsCount > 2
    End Function

    Friend Sub RemoveSegment(ByVal Count As Integer, ByVal v As AFTDiagram)
        For i = 1 To Count
            If CanRemovePoint(v) Then RemoveSegment(v)
        Next
    End Sub

    Friend Sub RemoveSegmentsAll(ByVal v As AFTDiagram)
        Do While CanRemovePoint(v)
            RemoveSegment(v)
        Loop
    End Sub

    Friend Sub RemoveSegment(ByVal v As AFTDiagram)
        ' Removes the vertex nearest to the last input point.
        ' Does not remove the vertex if that would violate a minimum point count or minimum segment count.
        Dim pWin As PointF = v.LastInput.DocPoint 'LastInput = last set of viewcoords from keyboard event, not neceessiarily scrolled pos
        Dim aLink As GoStroke = Me.RealLink
        Dim seg As Integer = aLink.GetSegmentNearPoint(pWin) + 1
        ' do not remove a point of an orthogonal link if it would cause the link to have fewer than 3 points
        If v.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal Or _
           v.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal5 Then
            If aLink.PointsCount <= 3 Then Return
            ' orthogonal links: remove the second point
            Dim toKeep As New List(Of PointF)
            For i As Integer = 0 To aLink.PointsCount - 1
                If i <> 1 Then toKeep.Add(aLink.GetPoint(i))
            Next
            aLink.SetPoints(toKeep.ToArray)
            Return
        Else
            seg = Math.Max(seg, 1)
            ' don't remove (second-to-)first/last point if connected to a port object
            Dim p As GoPort = Nothing
            If TypeOf Me.FromPort Is GoPort Then
                p = CType(Me.FromPort, GoPort)
            End If
            If p IsNot Nothing AndAlso p.FromSpot <> NoSpot Then seg = Math.Max(seg, 2)
            seg = Math.Min(seg, aLink.PointsCount - 2)
            p = Nothing
            If TypeOf Me.ToPort Is GoPort Then
                p = CType(Me.ToPort, GoPort)
            End If
            If p IsNot Nothing AndAlso p.ToSpot <> NoSpot Then seg = Math.Min(seg, aLink.PointsCount - 3)
            aLink.RemovePoint(seg)

        End If

    End Sub

    Friend Sub AFTAlignLabel(ByVal alignment As AFTDiagramAlign) Implements AFTDiagramObject.AFTAlignLabel

    End Sub

    Friend Sub AFTSnapToGrid(ByVal view As AFTDiagram, Optional ByVal OriginalActionType As UndoRedoMgr.ActionSetTypeEnum = UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined) Implements AFTDiagramObject.AFTSnapToGrid
        'Variables
        Dim bUpdateLabel As Boolean
        Dim exact As PointF

        '<Snapping - when we move pipes and select label the snapping messes up >
        '10-12-2010

        '10/13/2010 if selecting multiple pipes snapping moves them badly.
        If FORMWorkspace.SuppressSnapping Then Exit Sub
        'added delegate sub here where snapping of link was happening causing troubles
        If TeeWyeAutoOrientBackgroundWorker.IsBusy Or SolvingTeeAutoArrange Then Exit Sub

        If TypeOf FORMWorkspace.DiagramWS.Tool Is GoToolDragging Then Exit Sub

        If AFTPipe IsNot Nothing Then If AFTPipe.NoSnap Then Exit Sub


        If view.GridSnapDrag = GoViewSnapStyle.None Then
            'AFTSavedPoints - when we click on a pipe/line to select it we save this function and in movestop 
            ' to add to the undoredomanager "UndoAddSelectedPatternAction" -03-Oct-2009
            '
            If view.AFTSavedPoints Is Nothing Then Exit Sub

            If view.AFTSavedPipe Is Me Then
                If Not FORMMDI.RearrangingPipesAndJcts Then
                    'is ARB 
                    If view.AFTSavedPoints.Count > 2 And view.AFTSavedPoints.Count = CType(Me.RealLink, GoStroke).PointsCount Then
                        view.AFTSavedPoints.RemoveAt(0)
                        view.AFTSavedPoints.RemoveAt(view.AFTSavedPoints.Count - 1)
                        view.AFTSavedPoints.Insert(0, CType(Me.RealLink, GoStroke).GetPoint(0))
                        view.AFTSavedPoints.Add(CType(Me.RealLink, GoStroke).GetPoint(CType(Me.RealLink, GoStroke).PointsCount - 1))
                        CType(Me.RealLink, GoStroke).SetPoints(view.AFTSavedPoints.ToArray)
                    End If

                End If
            End If
            Exit Sub
        End If

        '</Snapping - when we move pipes and select label the snapping messes up >


        Dim iBeg As Integer
        Dim iEnd As Integer
        Dim i As Integer

        If Me.RealLink.FromNode Is Nothing Then iBeg = 0 Else iBeg = 1
        If Me.RealLink.ToNode Is Nothing Then iEnd = CType(Me.RealLink, GoStroke).PointsCount - 1 Else iBeg = CType(Me.RealLink, GoStroke).PointsCount - 2

        If SolvingTeeAutoArrange Then
            For i = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
                CType(Me.RealLink, GoStroke).SetPoint(i, view.Grid.SnapPoint( _
                    CType(Me.RealLink, GoStroke).GetPoint(i), Me, view))
            Next
        Else
            Dim PtListSnapped As New List(Of PointF)
            For i = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
                PtListSnapped.Add( _
                    view.Grid.SnapPoint( _
                    CType(Me.RealLink, GoStroke).GetPoint(i), Me, view))
            Next
            CType(Me.RealLink, GoStroke).ClearPoints()
            CType(Me.RealLink, GoStroke).SetPoints(PtListSnapped.ToArray)
        End If

        'If this is a "zero length link which could be a junction (and most likely it is from our definition of a 
        'junction as a point 'where more than one pipe comes together or station seperators " - check/set look
        'This stops snapping problems moving jcts and stations in tracing
        If CType(Me.RealLink, GoStroke).PointsCount = 2 And Not BatchMode Then
            With CType(Me.RealLink, GoStroke)
                Dim p0, p1 As PointF
                p0 = .GetPoint(0) : p1 = .GetPoint(1)
                If AFTDiagramPipeRealLink.Distance(p0, p1) < view.GridCellSize.Width Then .SetPoint(1, New PointF(p0.X + view.GridCellSize.Width, p0.Y))
            End With
        End If

        CType(Me.RealLink, AFTDiagramPipeRealLink).AFTCornerRectangle = System.Drawing.RectangleF.Empty
        If view.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Orthogonal Then
            Dim l As GoStroke = Me.RealLink.Copy

            ' - Handle for 2 point Pipes
            'this removes extra points on "straight lines" and squares the corners

            If l.PointsCount = 2 Then
                bUpdateLabel = True
                Dim p0 As PointF = l.GetPoint(0)
                Dim p1 As PointF = l.GetPoint(1)
                If p0.X = p1.X Or p0.Y = p1.Y Then
                Else
                    Dim rl As RectangleF = AFTDiagram.AFTGetRectangleFrom2Points(p0, p1)
                    Dim tl As New PointF(rl.Left, rl.Top)
                    Dim tr As New PointF(rl.Right, rl.Top)
                    Dim bl As New PointF(rl.Left, rl.Bottom)
                    Dim br As New PointF(rl.Right, rl.Bottom)
                    With l
                        Select Case True
                            Case p0.Equals(tl)
                                If Not (p1.Equals(tr) Or p1.Equals(bl)) Then .InsertPoint(1, tr)
                            Case p0.Equals(tr)
                                If Not (p1.Equals(tl) Or p1.Equals(br)) Then .InsertPoint(1, tl)
                            Case p0.Equals(bl)
                                If Not (p1.Equals(tl) Or p1.Equals(br)) Then .InsertPoint(1, tl)
                            Case p0.Equals(br)
                                If Not (p1.Equals(tr) Or p1.Equals(bl)) Then .InsertPoint(1, tr)
                        End Select
                    End With
                End If
            Else
                For i = 2 To l.PointsCount - 1
                    Dim p0, p1, p2 As PointF
                    Try
                        p0 = l.GetPoint(i - 2) : p1 = l.GetPoint(i - 1) : p2 = l.GetPoint(i)
                    Catch ex As Exception
                        Exit For
                    End Try
                    If p0.X = p2.X Or p0.Y = p2.Y Then
                        l.RemovePoint(i - 1)
                        bUpdateLabel = True
                    Else
                        Dim rl As RectangleF = AFTDiagram.AFTGetRectangleFrom2Points(p0, p2)
                        Dim tl As New PointF(rl.Left, rl.Top)
                        Dim tr As New PointF(rl.Right, rl.Top)
                        Dim bl As New PointF(rl.Left, rl.Bottom)
                        Dim br As New PointF(rl.Right, rl.Bottom)
                        With l
                            Select Case True
                                Case p0.Equals(tl)
                                    If Not (p1.Equals(tr) Or p1.Equals(bl)) Then .SetPoint(i - 1, tr) : bUpdateLabel = True
                                Case p0.Equals(tr)
                                    If Not (p1.Equals(tl) Or p1.Equals(br)) Then .SetPoint(i - 1, tl) : bUpdateLabel = True
                                Case p0.Equals(bl)
                                    If Not (p1.Equals(tl) Or p1.Equals(br)) Then .SetPoint(i - 1, tl) : bUpdateLabel = True
                                Case p0.Equals(br)
                                    If Not (p1.Equals(tr) Or p1.Equals(bl)) Then .SetPoint(i - 1, tr) : bUpdateLabel = True
                            End Select
                        End With
                    End If
                    If i = l.PointsCount - 1 Then
                        Exit For
                    End If
                Next
            End If
            'apply the points
            Dim ptlist As New List(Of PointF)
            For i = 0 To l.PointsCount - 1
                ptlist.Add(l.GetPoint(i))
            Next

            CType(Me.RealLink, GoStroke).SetPoints(ptlist.ToArray)
            If bUpdateLabel Then
                Try
                    If AFTPipe Is Nothing Then
                    Else
                        AFTPipe.UpdateLabel(True)
                    End If
                Catch ex As Exception
                End Try
            End If
        End If




        If view.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric And view.SnapToIsometricPoints = False Then

            'Only insert if (a) dragging the link (in which case InsertPoint() function has just updated the index)
            'Only insert if (b) dragging segment inserting the index
            If (DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointIndex > -1 And CType(RealLink, GoStroke).PointsCount > 2) _
            Or
            DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredForceInsert Then
                Dim dictgp As PointF = DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointValue

                Dim testLink As GoStroke = Me.RealLink.Copy
                If DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredForceInsert Then
                    testLink.InsertPoint(DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointIndex, DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointValue)
                Else
                    testLink.SetPoint(DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointIndex, DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointValue)
                End If
                DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredForceInsert = False
                For i = 1 To testLink.PointsCount - 1
                    Dim testpt As PointF = testLink.GetPoint(i - 1)
                    If testLink.GetPoint(i).Equals(testpt) Then
                        testLink.RemovePoint(i - 1)
                    End If
                    If i = testLink.PointsCount - 1 Then
                        Exit For
                    End If
                Next

                Dim ptlist As New List(Of PointF)
                For i = 0 To testLink.PointsCount - 1
                    ptlist.Add(testLink.GetPoint(i))
                Next

                CType(Me.RealLink, GoStroke).SetPoints(ptlist.ToArray)
                If Not AFTPipe Is Nothing Then
                    Try
                        AFTPipe.UpdateLabel(True)
                    Catch ex As System.Exception
                    End Try
                End If
            Else
                Dim l As GoStroke = Me.RealLink.Copy

                'Link has 2 Pts an its endpoints are NOT snapped to the diagonal grid lines
                'We must find a segment past it by inserting the nearest exact grid point to is end point

                'GET CORNER POINT 
                If l.PointsCount = 2 Then
                    '2 POINT LINK
                    Dim p0 As PointF = l.GetPoint(0)
                    Dim p1 As PointF = l.GetPoint(1)
                    Dim CornerPoints As List(Of PointF) = AFTDiagramPipeRealLink.GetIsoPoints(p0, p1, New PointF(p0.X, p1.Y), exact, Nothing, False)
                    Dim lk As Single = (p1.Y - p0.Y) / (p1.X - p0.X)
                    If Single.IsInfinity(lk) Then
                    Else
                        If Math.Abs(lk) <> 0.5 Then '--- LINKS ONLY
                            If DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointIndex > -1 Then
                                If CornerPoints.Contains(DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointValue) Then
                                    exact = DirectCast(Me.RealLink, AFTDiagramPipeRealLink).SnapPreferredPointValue
                                End If
                            End If
                            l.InsertPoint(1, exact)
                        End If
                    End If
                Else
                    'MULTIPLE PONTS 
                    For i = 2 To l.PointsCount - 1
                        Dim p0, p1, p2 As PointF
                        Try
                            p0 = l.GetPoint(i - 2) : p1 = l.GetPoint(i - 1) : p2 = l.GetPoint(i)
                        Catch ex As Exception
                            Exit For
                        End Try
                        Dim CornerPoints As Generic.ICollection(Of PointF) = AFTDiagramPipeRealLink.GetIsoPoints(p0, p2, p1, exact, Nothing, True)
                        If CornerPoints.Contains(p1) Then
                            exact = p1
                        Else
                            l.SetPoint(i - 1, exact)
                        End If


                        If p0.Equals(p2) Or p0.Equals(exact) Or p2.Equals(exact) Then
                            If p0.Equals(p2) Then
                                l.RemovePoint(i - 2)
                            ElseIf p0.Equals(exact) Or p2.Equals(exact) Then
                                l.RemovePoint(i - 1)
                            End If
                        End If
                        If i = l.PointsCount - 1 Then
                            Exit For
                        End If
                    Next
                End If

                'apply the points
                Dim ptlist As New List(Of PointF)
                For i = 0 To l.PointsCount - 1
                    ptlist.Add(l.GetPoint(i))
                Next

                If OriginalActionType <> UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined Then
                    SelectedObjs.SelectionMoved(OriginalActionType, False, False)
                    SelectedObjs.ClearAllSelections()
                    SelectedObjs.AddSelectedPipe(AFTPipe.PipeIndex)
                    SegmentPipes(ptlist.Count - CType(RealLink, GoStroke).PointsCount, FORMWorkspace.DiagramWS, SegmentCornerEnum.None, False, OriginalActionType)
                End If

                CType(Me.RealLink, GoStroke).SetPoints(ptlist.ToArray)

                'REAPPLY TO UNDO STACK
                If OriginalActionType <> UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined Then
                    SelectedObjs.SelectionMoved(OriginalActionType, False, False)

                    SelectedObjs.ClearAllSelections()
                    'adds to undo redo
                    SelectedObjs.AddSelectedPipe(AFTPipe.PipeIndex)
                    SelectedObjs.SelectionMoved(OriginalActionType, False, False)
                End If

                '- Update Label
                Try
                    If AFTPipe Is Nothing Then
                    Else
                        AFTPipe.UpdateLabel(True)
                    End If
                Catch ex As Exception
                End Try
            End If
        End If

    End Sub


    Friend Sub AFTSnapToGrid2DFromISO(ByVal View As AFTDiagram)
        If FORMWorkspace.SuppressSnapping Then Return
        Dim Point As PointF
        Dim ptlist As New List(Of PointF)
        'Return snapped but non-isometric points
        '** FOR GRIDLINES ONLY REALLY NOT FOR STATION SNAPPING.  WHY WOULD WE SNAP A WHOLE LINK.. LINK END POINTS ONLY.

        Dim pX, pY As Integer
        '* select Grid cell based on the nearest point
        If Me.Point2DOriginal.Count < 2 Then
            For i As Integer = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
                Point = CType(Me.RealLink, GoStroke).GetPoint(i)
                Point = CType(View.Grid, AFTViewGrid).GetIsoGridPoint(Point, pX, pY)
                ptlist.Add(CType(View.Grid, AFTViewGrid).Get2DGridPoint(pX, pY))
            Next
        Else
            For Each pt As PointF In Me.Point2DOriginal.Values
                ptlist.Add(pt)
            Next
        End If

        CType(Me.RealLink, GoStroke).SetPoints(ptlist.ToArray)
    End Sub

    Friend Sub AFTSnapToGridISOFrom2d(ByVal View As AFTDiagram, ByRef DeltaPoint As PointF)
        Dim ptlist As New List(Of PointF)
        Me.Point2DOriginal.Clear()
        'Return snapped but non-isometric points
        '- save points for 2d conversion (see method above
        '- Snap to grid
        '- get Iso points
        '- Replace by 2d coordinates found nearest to iso snapped point


        Dim Point As PointF

        '* Save the nearest INTEGER 2D grid point
        For i As Integer = 0 To CType(Me.RealLink, GoStroke).PointsCount - 1
            Point = CType(Me.RealLink, GoStroke).GetPoint(i)
            Point = View.SnapPoint(Point, Nothing)
            Me.Point2DOriginal.Add(i, Point)
            '* select Grid cell based on the nearest point
            Point.X = Math.Abs(Point.X / View.GridCellSize.Width)
            Point.Y = Math.Abs(Point.Y / View.GridCellSize.Width - CType(View.Grid, AFTViewGrid).ISOStartLine)
            ptlist.Add(CType(View.Grid, AFTViewGrid).GetIsoGridPoint(CInt(Point.X), CInt(Point.Y)))
        Next

        '* move the new line with the DIFF of the nearest integer point 
        'from the original 2d form
        For Each pt As PointF In ptlist
            If pt.X < DeltaPoint.X Then DeltaPoint.X = pt.X
            If pt.Y < DeltaPoint.Y Then DeltaPoint.Y = pt.Y
        Next

        CType(Me.RealLink, GoStroke).SetPoints(ptlist.ToArray)
    End Sub


End Class
