''' <summary>
''' Animates the diagram coming apart: pipes and junctions first drift toward smaller Y, then fall,
''' spin and disappear until none are left. The constructor copies the global pipes and junctions
''' into shared lists and cuts each junction loose from its pipe links. It then builds the pipe
''' physics, the junction physics and, last, the timer-driven renderer, whose tick calls both
''' physics updates. Each physics object keeps its own position table keyed by object Number and
''' advances its own tick counters, so pipes and junctions follow the same motion curve. The physics
''' classes lower the renderer's remaining-object counts, and the renderer stops its timer once both
''' counts reach zero.
''' </summary>
Public Class SkyfallPhysics
    ''' <summary>
    ''' These fields are shared so the nested physics classes can reach the renderer's gravity,
    ''' render area and counters; building a new SkyfallPhysics replaces all five.
    ''' </summary>
    Private Shared SkyfallRenderer As Renderer
    Private Shared SkyfallPipePhysics As PipePhysics
    Private Shared SkyfallJctPhysics As JctPhysics
    Private Shared Pipes As List(Of Pipe_Cls)
    Private Shared Jcts As List(Of JunctionCommon)

    Private Class Renderer
        ''' <summary>
        ''' Declared WithEvents so its Tick runs Render, at a 10 ms interval.
        ''' </summary>
        Private WithEvents RenderTimer As Timer
        Private Gravity As Single = 5
        Private HGravity As Single = 0
        ''' <summary>
        ''' Captured once at construction; its Height is the Y that both physics classes treat as
        ''' the floor.
        ''' </summary>
        Friend RenderArea As Rectangle = GlobalDeclarations.FORMWorkspace.DiagramWS.DisplayRectangle
        ''' <summary>
        ''' Counts ticks since creation; JctPhysics hides junctions only on ticks divisible by 3.
        ''' </summary>
        Friend numTicks As Integer = 0
        ''' <summary>
        ''' Copied from the global counts and lowered once for each pipe or junction hidden; Render
        ''' stops the timer when both reach 0.
        ''' </summary>
        Friend localMaxPipeIndex As Integer = GlobalDeclarations.MaxPipeIndex
        Friend localMaxJctIndex As Integer = GlobalDeclarations.MaxJctIndex

        ''' <summary>
        ''' When StartRendering is False, the timer is created but stays idle until StartRender is
        ''' called.
        ''' </summary>
        Public Sub New(StartRendering As Boolean)
            RenderTimer = New Timer()
            RenderTimer.Interval = 10
            If StartRendering Then
                RenderTimer.Start()
            End If
        End Sub

        Public Sub StartRender()
            RenderTimer.Start()
        End Sub

        Public Sub StopRender()
            RenderTimer.Stop()
        End Sub

        ''' <summary>
        ''' numTicks is incremented before the updates, so the first junction removal happens on the
        ''' third tick; pipes are updated before junctions on every tick.
        ''' </summary>
        Public Sub Render() Handles RenderTimer.Tick
            numTicks += 1
            SkyfallPipePhysics.Update()
            SkyfallJctPhysics.Update()
            If localMaxPipeIndex = 0 And localMaxJctIndex = 0 Then
                StopRender()
            End If
        End Sub

        ''' <summary>
        ''' Multiplied by gcount to give each tick's vertical step; the default is 5.
        ''' </summary>
        Friend Property VerticalGravity As Single
            Get
                Return Gravity
            End Get
            Set(value As Single)
                Gravity = value
            End Set
        End Property

        ''' <summary>
        ''' Horizontal step factor; with its default of 0, nothing moves sideways.
        ''' </summary>
        Friend Property HorizontalGravity As Single
            Get
                Return HGravity
            End Get
            Set(value As Single)
                HGravity = value
            End Set
        End Property
    End Class

    Private Class PipePhysics
        ''' <summary>
        ''' All three tables are keyed by pipe Number: the link center, the distance from the center
        ''' to point 0, and the angles of points 0 and 1 about the center.
        ''' </summary>
        Private CenterPoints As Dictionary(Of Integer, PointF)
        Private LengthFromCenter As New Dictionary(Of Integer, Single)
        Private AngleAboutCenter As New Dictionary(Of Integer, List(Of Single))
        ''' <summary>
        ''' gcount starts at -1.5 and gains 0.1 per tick. With Gravity 5, the vertical step is -7 on
        ''' tick 1, about 0 on tick 15 and +2.5 on tick 20. The steps accumulate, so motion reverses
        ''' and then speeds up. gcount also scales the rotation.
        ''' </summary>
        Private gcount As Double = -1.5
        Private hcount As Double = 0
        Private rcount As Double = 0
        ''' <summary>
        ''' shorten is the amount cut on the next shorten call. It is multiplied by shortenAccel
        ''' after every call for every pipe, so it grows per pipe call rather than per tick: 5,
        ''' 5.05, 5.1005.
        ''' </summary>
        Friend shortenAccel As Single = 1.01
        Private shorten As Double = 5
        ''' <summary>
        ''' Base rotation in radians, about 30 degrees, scaled by gcount on each tick.
        ''' </summary>
        Private RotationAngleRad As Double = 0.524

        ''' <summary>
        ''' Records each pipe's starting geometry from its stroke's first two points. Dictionary.Add
        ''' throws on a duplicate key, so pipe Numbers must be unique.
        ''' </summary>
        Public Sub New()
            CenterPoints = New Dictionary(Of Integer, PointF)
            For Each pipe As Pipe_Cls In Pipes
                CenterPoints.Add(pipe.Number, pipe.GoPipe.RealLink.Center)
                Dim Xside As Single = CType((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).X - CenterPoints(pipe.Number).X), Single)
                Dim Yside As Single = CType((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).Y - CenterPoints(pipe.Number).Y), Single)
                ' The distance from center to point 0 is the radius that SkyfallPipeShorten
                ' reduces and Update compares with 5.
                Dim length As Single = CType(Math.Sqrt((Xside ^ 2) + (Yside ^ 2)), Single)
                ' Atan2 gives each endpoint's angle about the center in radians: index 0 is for
                ' point 0 and index 1 for point 1.
                Dim angle As Single = CType(Math.Atan2(CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).Y - CenterPoints.Item(pipe.Number).Y, CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).X - CenterPoints.Item(pipe.Number).X), Single)
                Dim angles As New List(Of Single) From {angle}
                angle = CType(Math.Atan2(CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).Y - CenterPoints.Item(pipe.Number).Y, CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).X - CenterPoints.Item(pipe.Number).X), Single)
                angles.Add(angle)
                LengthFromCenter.Add(pipe.Number, length)
                AngleAboutCenter.Add(pipe.Number, angles)
            Next
        End Sub

        Public Sub Update()
            gcount += 0.1
            hcount += 0.1
            rcount += 0.1
            ' New positions are gathered first and written back after the loop, so the loop over
            ' Keys never changes the dictionary it enumerates.
            Dim NewCenterPoints As New Dictionary(Of Integer, PointF)
            For Each entry As Integer In CenterPoints.Keys
                Dim CenterPoint As PointF = CenterPoints(entry)
                ' A center whose Y NearRealNumbers judges to be at the render area height stops
                ' moving; every other center moves by this tick's offset.
                If Not NearRealNumbers(CommonNumbers.CSingle(0 + SkyfallRenderer.RenderArea.Height), CenterPoint.Y) Then
                    NewCenterPoints.Add(entry, New PointF(CenterPoints(entry).X + (hcount * SkyfallRenderer.HorizontalGravity), CenterPoints(entry).Y + (gcount * SkyfallRenderer.VerticalGravity)))
                End If
            Next
            For Each entry As Integer In NewCenterPoints.Keys
                CenterPoints(entry) = NewCenterPoints(entry)
            Next

            ' For each visible pipe, the endpoints move by the same offset, then the pipe is
            ' shortened or hidden, then both ends rotate about the updated center. A pipe hidden
            ' here is counted once, because hidden pipes are skipped on later ticks.
            For Each pipe As Pipe_Cls In Pipes
                If pipe.GoPipe.Visible Then
                    SkyfallPipeDrop(pipe)
                    If LengthFromCenter.Item(pipe.Number) >= 5 Then
                        SkyfallPipeShorten(pipe)
                    Else
                        pipe.GoPipe.Visible = False
                        SkyfallRenderer.localMaxPipeIndex -= 1
                    End If
                    SkyfallPipeRotate(pipe)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Shifts both endpoints by this tick's offset, the one applied to the center, without
        ''' checking the floor.
        ''' </summary>
        Public Sub SkyfallPipeDrop(ByVal pipe As Pipe_Cls)
            Dim X As Single = CType((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).X + (hcount * SkyfallRenderer.HorizontalGravity)), Single)
            Dim Y As Single = CType((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).Y + (gcount * SkyfallRenderer.VerticalGravity)), Single)
            Dim point0 As New PointF(X, Y)
            X = CType((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).X + (hcount * SkyfallRenderer.HorizontalGravity)), Single)
            Y = CType((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).Y + (gcount * SkyfallRenderer.VerticalGravity)), Single)
            Dim point1 As New PointF(X, Y)
            CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).SetPoint(0, point0)
            CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).SetPoint(1, point1)
        End Sub

        ''' <summary>
        ''' Moves both endpoints onto a circle of the reduced radius around the center. Each
        ''' coordinate's size comes from the stored endpoint angle, and its sign from the side of
        ''' the center the endpoint is on now. Example: radius 20, angle 0, point 0 right of center
        ''' and shorten 5 put point 0 at center.X+15, center.Y.
        ''' </summary>
        Public Sub SkyfallPipeShorten(ByVal pipe As Pipe_Cls)
            Dim length As Single = CType((LengthFromCenter.Item(pipe.Number) - shorten), Single)
            ' The multiplier is applied after the cut is computed, so this pipe uses the old value
            ' and the next pipe uses the larger one.
            shorten *= shortenAccel
            Dim X As Single = CType(CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).X, Single)
            Dim Y As Single = CType(CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).Y, Single)
            Dim XCoord As Single
            Dim YCoord As Single
            If X > CenterPoints.Item(pipe.Number).X Then
                XCoord = CType((CenterPoints(pipe.Number).X + Math.Abs((length * Math.Cos(AngleAboutCenter(pipe.Number)(0))))), Single)
            Else
                XCoord = CType((CenterPoints(pipe.Number).X - Math.Abs((length * Math.Cos(AngleAboutCenter(pipe.Number)(0))))), Single)
            End If
            If Y > CenterPoints.Item(pipe.Number).Y Then
                YCoord = CType((CenterPoints(pipe.Number).Y + Math.Abs((length * Math.Sin(AngleAboutCenter(pipe.Number)(0))))), Single)
            Else
                YCoord = CType((CenterPoints(pipe.Number).Y - Math.Abs((length * Math.Sin(AngleAboutCenter(pipe.Number)(0))))), Single)
            End If
            Dim point0 As New PointF(XCoord, YCoord)
            X = CType(CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).X, Single)
            Y = CType(CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).Y, Single)
            If X > CenterPoints.Item(pipe.Number).X Then
                XCoord = CType((CenterPoints(pipe.Number).X + Math.Abs((length * Math.Cos(AngleAboutCenter(pipe.Number)(1))))), Single)
            Else
                XCoord = CType((CenterPoints(pipe.Number).X - Math.Abs((length * Math.Cos(AngleAboutCenter(pipe.Number)(1))))), Single)
            End If
            If Y > CenterPoints.Item(pipe.Number).Y Then
                YCoord = CType((CenterPoints(pipe.Number).Y + Math.Abs((length * Math.Sin(AngleAboutCenter(pipe.Number)(1))))), Single)
            Else
                YCoord = CType((CenterPoints(pipe.Number).Y - Math.Abs((length * Math.Sin(AngleAboutCenter(pipe.Number)(1))))), Single)
            End If
            Dim point1 As New PointF(XCoord, YCoord)
            ' Stores the new radius; Update compares it with 5 on the next tick.
            LengthFromCenter(pipe.Number) = length
            DirectCast(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).SetPoint(0, point0)
            DirectCast(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).SetPoint(1, point1)
        End Sub

        ''' <summary>
        ''' Rotates both endpoints about the center by RotationAngleRad*gcount using x' = dx·cos -
        ''' dy·sin + cx and y' = dx·sin + dy·cos + cy. While gcount is negative, the turn goes the
        ''' other way; for example, gcount -1.4 gives -0.734 rad.
        ''' </summary>
        Public Sub SkyfallPipeRotate(ByVal pipe As Pipe_Cls)
            Dim X As Single = CType((((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).X - CenterPoints.Item(pipe.Number).X) * Math.Cos(RotationAngleRad * gcount)) - ((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).Y - CenterPoints.Item(pipe.Number).Y) * Math.Sin(RotationAngleRad * gcount)) + CenterPoints.Item(pipe.Number).X), Single)
            Dim Y As Single = CType((((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).X - CenterPoints.Item(pipe.Number).X) * Math.Sin(RotationAngleRad * gcount)) + ((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(0).Y - CenterPoints.Item(pipe.Number).Y) * Math.Cos(RotationAngleRad * gcount)) + CenterPoints.Item(pipe.Number).Y), Single)
            Dim point0 As New PointF(X, Y)
            X = CType((((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).X - CenterPoints.Item(pipe.Number).X) * Math.Cos(RotationAngleRad * gcount)) - ((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).Y - CenterPoints.Item(pipe.Number).Y) * Math.Sin(RotationAngleRad * gcount)) + CenterPoints.Item(pipe.Number).X), Single)
            Y = CType((((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).X - CenterPoints.Item(pipe.Number).X) * Math.Sin(RotationAngleRad * gcount)) + ((CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).GetPoint(1).Y - CenterPoints.Item(pipe.Number).Y) * Math.Cos(RotationAngleRad * gcount)) + CenterPoints.Item(pipe.Number).Y), Single)
            Dim point1 As New PointF(X, Y)
            ' The stored angles advance by the same amount, so the next shorten keeps the
            ' endpoints in their rotated directions.
            AngleAboutCenter(pipe.Number)(0) += RotationAngleRad * gcount
            AngleAboutCenter(pipe.Number)(1) += RotationAngleRad * gcount
            CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).SetPoint(0, point0)
            CType(pipe.GoPipe.RealLink, Northwoods.Go.GoStroke).SetPoint(1, point1)
        End Sub
    End Class

    Private Class JctPhysics
        ''' <summary>
        ''' Each junction's current location, keyed by Number and advanced on the same curve as the
        ''' pipe centers.
        ''' </summary>
        Private Points As Dictionary(Of Integer, PointF)
        Private gcount As Double = -1.5
        Private hcount As Double = 0
        ''' <summary>
        ''' Junctions hidden per removal pass: Jcts.Count \ 10 with integer division, so 25
        ''' junctions give 2. Below 10 junctions it is 0, and a pass then ends only once every
        ''' junction has been hidden.
        ''' </summary>
        Private NumJctsRemove As Integer
        Private totalNumJctsRemoved As Integer = 0
        Private localRNG As Random

        Public Sub New()
            Points = New Dictionary(Of Integer, PointF)
            For Each jct As JunctionCommon In Jcts
                Points.Add(jct.Number, New PointF(jct.GoJunction.Location.X, jct.GoJunction.Location.Y))
            Next

            NumJctsRemove = Jcts.Count \ 10
            localRNG = New Random()
        End Sub

        ''' <summary>
        ''' Moves the stored locations, hides junctions in a random pass on every third tick, then
        ''' places and re-icons the junctions still visible.
        ''' </summary>
        Public Sub Update()
            gcount += 0.1
            hcount += 0.1
            Dim NewPoints As New Dictionary(Of Integer, PointF)
            Dim JctIndex As Integer
            For Each i As Integer In Points.Keys
                Dim Point As PointF = Points(i)
                If Not NearRealNumbers(CommonNumbers.CSingle(0 + SkyfallRenderer.RenderArea.Height), Point.Y) Then
                    NewPoints.Add(i, New PointF(Points(i).X + (hcount * SkyfallRenderer.HorizontalGravity), Points(i).Y + (gcount * SkyfallRenderer.VerticalGravity)))
                End If
            Next
            For Each i As Integer In NewPoints.Keys
                Points(i) = NewPoints(i)
            Next

            Dim jctsDisappeared As Boolean = False
            Dim numJctsDisappeared As Integer = 0
            ' numTicks is shared with the renderer, which increments it before calling this
            ' Update.
            If SkyfallRenderer.numTicks Mod 3 = 0 Then
                Do Until jctsDisappeared
                    ' Random.Next excludes its upper bound, so indexes run from 0 to
                    ' MaxJctIndex-1, matching the 0-based Jcts list that holds junctions 1 to
                    ' MaxJctIndex. Picks that land on hidden junctions are retried, so passes take
                    ' more draws as fewer junctions remain.
                    JctIndex = localRNG.Next(0, GlobalDeclarations.MaxJctIndex)
                    If Jcts(JctIndex).GoJunction.Visible Then
                        Jcts(JctIndex).GoJunction.Visible = False
                        Jcts(JctIndex).GoJunction.AFTLabel.Visible = False
                        numJctsDisappeared += 1
                        totalNumJctsRemoved += 1
                        SkyfallRenderer.localMaxJctIndex -= 1
                        If numJctsDisappeared = NumJctsRemove Then
                            jctsDisappeared = True
                        End If
                    End If
                    ' Ends the pass once every junction has been hidden in total, even if fewer
                    ' than NumJctsRemove were hidden in this pass.
                    If totalNumJctsRemoved = Jcts.Count And Not jctsDisappeared Then jctsDisappeared = True
                Loop

            End If
            ' Only visible junctions are moved and redrawn; the Points entries of hidden junctions
            ' keep changing but are never applied.
            For Each jct As JunctionCommon In Jcts
                If jct.GoJunction.Visible Then
                    jct.GoJunction.Location = Points(jct.Number)
                    SkyfallJctRotate(jct)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Advances a junction's icon to its next rotation and redraws it. A negative rotation or
        ''' icon index means the toolbox default for that junction type is used, and an empty label
        ''' color falls back to the default color.
        ''' </summary>
        Public Sub SkyfallJctRotate(ByVal jct As JunctionCommon)
            Dim newRotation As RotateFlipType = CType(jct.IconRotation, RotateFlipType)
            If newRotation < 0 Then newRotation = ToolboxData(jct.JctType).UserDefaultRotation
            Dim newIcon As Integer = jct.IconIndex
            If newIcon < 0 Then newIcon = ToolboxData(jct.JctType).UserDefaultIcon
            jct.IconRotation = CType(JunctionImages.GetNextRotation(jct.JctType, newIcon, newRotation), Integer)

            Dim newColor As Color = jct.WSLabelColor
            If newColor.IsEmpty Then
                newColor = ComponentData.ToolboxData(jct.JctType).UserDefaultColor
            End If

            ' Read again after the store above, so the image is drawn with the new rotation.
            newRotation = CType(jct.IconRotation, RotateFlipType)
            If newRotation < 0 Then newRotation = ToolboxData(jct.JctType).UserDefaultRotation
            newIcon = jct.IconIndex
            If newIcon < 0 Then newIcon = ToolboxData(jct.JctType).UserDefaultIcon
            jct.GoJunction.Image.Image = GetJunctionIcon(jct.JctType, newIcon, newRotation, newColor, False)
        End Sub
    End Class

    ''' <summary>
    ''' The shared lists must be filled before PipePhysics and JctPhysics are built, because their
    ''' constructors read them. The renderer comes last because its tick calls both physics objects.
    ''' </summary>
    Public Sub New(StartRendering As Boolean)
        Dim PipeIndex As Integer
        Pipes = New List(Of Pipe_Cls)
        ' The global objects are numbered from 1, while the lists are 0-based.
        For PipeIndex = 1 To GlobalDeclarations.MaxPipeIndex
            Dim pipe As Pipe_Cls = GlobalDeclarations.PipeObj(PipeIndex)
            Pipes.Add(pipe)
        Next

        Dim JctIndex As Integer
        Dim jct As JunctionCommon
        Jcts = New List(Of JunctionCommon)
        For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
            jct = GlobalDeclarations.JctObj(JctIndex)
            ' Detaches the junction from its pipes: incoming links lose their ToPort and outgoing
            ' links their FromPort, then RemoveAllPipes clears the junction's side, so pipes and
            ' junctions can move independently.
            For Each link As AFTView_Pipe In jct.GoJunction.SourceLinks
                jct.GoJunction.Port.RemoveLink(link)
                link.ToPort = Nothing
            Next

            For Each link As AFTView_Pipe In jct.GoJunction.DestinationLinks
                jct.GoJunction.Port.RemoveLink(link)
                link.FromPort = Nothing
            Next

            jct.GoJunction.AFTJunction.RemoveAllPipes(False, False)

            Jcts.Add(jct)
        Next

        SkyfallPipePhysics = New PipePhysics()
        SkyfallJctPhysics = New JctPhysics()
        SkyfallRenderer = New Renderer(StartRendering)
    End Sub
End Class
