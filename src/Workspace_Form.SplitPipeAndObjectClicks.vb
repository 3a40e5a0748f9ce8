Imports Northwoods.Go.AFT
Imports Northwoods.Go

Partial Friend Class Workspace_Form
    Inherits Form

#Region "FlexGridCursor"


    '-----------------------------------------------------------------------
    ' Routine to split pipe into two pipes
    '-----------------------------------------------------------------------
    ' Copy first old pipe to new pipe
    ' Copy first half of old pipe to new pipe and set lengths
    ' Copy second half of old pipe in old pipe and set lengths
    ' Set locations of both pipes to proper locations (do this
    '  by getting points of old pipe and splitting them)
    ' Set up links to junction.
    '
    ' also, if downstream pipe, first section of lengths goes with old pipe and
    ' second section goes with new pipe.
    '
    ' if new pipe is upstream, first section goes with new pipe and second goes with old pipe
    Friend Sub SplitPipeIntoTwo(ByRef OldPipeIndex As Integer, splitpoint As PointF, ByVal vertIndex As Integer, ByRef NewJctIndex As Integer, ByVal UseVertex As Boolean)
        Dim PipeB As Pipe_Cls
        Dim PipeA As Pipe_Cls
        Dim NewPipeIndex As Integer
        Dim NewPipeNum As Integer
        Dim PipeSplit_Form As New PipeSplit_Form

        Dim canceled As Boolean
        Dim NewLength As Single
        canceled = False

        NewLength = 0.0!
        Dim LengthTotal As Single 'total length of pipe
        Dim i As Integer
        Dim NumLengthSegments As Integer
        Dim ElevSegment() As Single
        Dim LengthSegment() As Single
        Dim lengthcounter As Single
        Dim NewElevA As Single
        Dim NewElevB As Single
        Dim seglengthA As Single
        Dim diff As Single
        Dim ratio As Single
        Dim elevDelta As Single
        Dim PipeAHasUpstreamJunction As Boolean
        Dim PipeAHasDownstreamJunction As Boolean
        Dim PipeAIsUpstream As Boolean
        Dim jIndex As Integer
        Dim JctNumInPipe As Integer
        Dim ClipString As String
        Dim NameA As String
        Dim DownstreamJunctionIndex As Integer 'jct index for downstream junction
        Dim UpstreamJunctionElev As Single 'elevation of the upstream junction connection (feet)
        Dim UpstreamJunctionElevUnits As String
        Dim UpstreamJctElevDiff As Single
        Dim JctElevDiff As Single 'elevation difference between pipe connection point on tank and bottom of tank
        Dim JctElev As Single 'elevation of short connection point in tank
        Dim Kin As Single
        Dim Kout As Single

        PipeAIsUpstream = True
        NumLengthSegments = PipeObj(OldPipeIndex).NumLengthSegments
        ReDim ElevSegment(NumLengthSegments)
        ReDim LengthSegment(NumLengthSegments)
        LengthTotal = PipeObj(OldPipeIndex).LengthTotal
        If LengthTotal <> 0 Then
            PipeSplit_Form.Setup_Form(LengthTotal, PipeObj(OldPipeIndex).LengthUnits, PipeObj(OldPipeIndex).Losses)
            PipeSplit_Form.ShowDialog()
            canceled = (PipeSplit_Form.cancelFlag = 1)
            NewLength = PipeSplit_Form.GetNewLength()
            PipeAIsUpstream = PipeSplit_Form.OPT_PipeA.Checked
        End If

        If Not canceled Then
            SelectedObjs.ClearAllSelections()
            SelectedObjs.AddSelectedPipe(OldPipeIndex)
            BuildClipString(ClipString, 0)
            ' The delete is recorded from a clip of the unsplit pipe before its links are
            ' detached. The three adds below share actionSetPipeSplit, so a single undo restores
            ' the original pipe.
            UndoRedoManager.AddAction_WorkspaceDelete(ClipString, UndoRedoMgr.ActionSetTypeEnum.actionSetPipeSplit, False)
            PipeObj(OldPipeIndex).GoPipe.RealLink.ToPort = Nothing
            PipeObj(OldPipeIndex).GoPipe.RealLink.FromPort = Nothing

            ' The free pipe number is found before MaxPipeIndex grows.
            NewPipeNum = FindAvailPipeNum(-1)
            'Create new pipe
            MaxPipeIndex = MaxPipeIndex + 1
            NewPipeIndex = MaxPipeIndex

            ' PipeA and PipeB are taken only after the array has been resized.
            ReDim Preserve PipeObj(MaxPipeIndex)
            PipeObj(MaxPipeIndex) = New Pipe_Cls
            PipeA = PipeObj(NewPipeIndex)
            PipeB = PipeObj(OldPipeIndex)

            PipeA.PipeIndex = MaxPipeIndex
            PipeA.ScenarioName = ScenarioMgr.CurrentPathName
            PipeA.CopyMeFrom(PipeB, 3)
            DiagramWS.Document.Add(PipeA.GoPipe)
            PipeA.Selected = False
            PipeA.Locked = False

            'copy lengths and elevations of old pipe
            For i = 1 To PipeObj(OldPipeIndex).NumLengthSegments
                ElevSegment(i) = PipeObj(OldPipeIndex).LengthSegmentEndElev(i)
                LengthSegment(i) = PipeObj(OldPipeIndex).LengthSegmentLength(i)
            Next i
            PipeB.ClearAllLengthSegments()
            PipeA.ClearAllLengthSegments()

            'separate lengths and for old pipe into new lengths for both pipes
            lengthcounter = 0.0!
            PipeAHasUpstreamJunction = False
            PipeAHasDownstreamJunction = False
            DownstreamJunctionIndex = 0
            ' Builds the upstream connection elevation in feet. For a tank using pipe elevation,
            ' the depth value is taken as absolute. Otherwise it is the initial liquid elevation
            ' minus the depth. For other junctions it is the junction elevation plus that pipe's
            ' delta. Without known units the raw value is used unconverted.
            If PipeObj(OldPipeIndex).UpstreamJctIndex > 0 Then
                PipeAHasUpstreamJunction = True
                If JctObj(PipeB.UpstreamJctIndex).SpecificJunctionType.JctHasPipeValues Then
                    JctNumInPipe = JctObj(PipeB.UpstreamJctIndex).PipeConnectedAt(PipeB.Number)
                    If JctNumInPipe > 0 Then
                        If JctObj(PipeB.UpstreamJctIndex).JctType = JunctionTypeEnum.TANK Then
                            UpstreamJunctionElevUnits = JctObj(PipeB.UpstreamJctIndex).JTank.DepthUnits
                            UpstreamJctElevDiff = JctObj(PipeB.UpstreamJctIndex).JTank.PipeDepthElev(JctNumInPipe)
                            If JctObj(PipeB.UpstreamJctIndex).JTank.UsePipeElevation And
                                    UnitsExist(UpstreamJunctionElevUnits) Then
                                UpstreamJunctionElev = UpstreamJctElevDiff * Convert_To_Feet(UpstreamJunctionElevUnits)
                            ElseIf UnitsExist(UpstreamJunctionElevUnits) Then
                                UpstreamJunctionElev = CType(JctObj(PipeB.UpstreamJctIndex).JTank.LiquidElevationFt(LiqLevelEnum.LiqLevelInitial) - (UpstreamJctElevDiff * Convert_To_Feet(UpstreamJunctionElevUnits)), Single)
                            Else
                                UpstreamJunctionElev = UpstreamJctElevDiff
                            End If
                        Else
                            UpstreamJunctionElevUnits = JctObj(PipeB.UpstreamJctIndex).ElevationUnits
                            UpstreamJctElevDiff = JctObj(PipeB.UpstreamJctIndex).SpecificJunctionType.ElevationDelta(JctNumInPipe)
                            If UnitsExist(JctObj(PipeB.UpstreamJctIndex).ElevationUnits) And UnitsExist(UpstreamJunctionElevUnits) Then
                                UpstreamJunctionElev = (JctObj(PipeB.UpstreamJctIndex).Elevation * Convert_To_Feet(JctObj(PipeB.UpstreamJctIndex).ElevationUnits)) + (UpstreamJctElevDiff * Convert_To_Feet(UpstreamJunctionElevUnits))
                            Else
                                UpstreamJunctionElev = UpstreamJctElevDiff
                            End If
                        End If
                    End If
                Else
                    UpstreamJunctionElevUnits = JctObj(PipeB.UpstreamJctIndex).ElevationUnits
                    UpstreamJctElevDiff = JctObj(PipeB.UpstreamJctIndex).Elevation
                    UpstreamJunctionElev = JctObj(PipeB.UpstreamJctIndex).JctElevation(JctIONumEnum.cJctElevationOut)
                End If
                ' A NaN elevation is treated as 0, so the interpolation below never yields NaN
                ' from this end.
                If Single.IsNaN(UpstreamJunctionElev) Then
                    UpstreamJunctionElev = 0.0!
                End If
            End If

            If PipeObj(OldPipeIndex).DownstreamJctIndex > 0 Then
                PipeAHasDownstreamJunction = True
                If JctObj(PipeB.DownstreamJctIndex).SpecificJunctionType.JctHasPipeValues Then
                    JctNumInPipe = JctObj(PipeB.DownstreamJctIndex).PipeConnectedAt(PipeB.Number)
                    If JctNumInPipe > 0 Then
                        ' DownstreamJunctionIndex is set only when the junction keeps per-pipe
                        ' values and the old pipe is found in it. Kin, Kout and JctElevDiff are
                        ' captured now, before the old pipe is removed from that junction. They
                        ' are written back under the new pipe's number further down.
                        DownstreamJunctionIndex = PipeB.DownstreamJctIndex
                        Kin = JctObj(DownstreamJunctionIndex).SpecificJunctionType.K_In(JctNumInPipe)
                        Kout = JctObj(DownstreamJunctionIndex).SpecificJunctionType.K_Out(JctNumInPipe)

                        If JctObj(PipeB.DownstreamJctIndex).JctType = JunctionTypeEnum.TANK Then
                            NameA = JctObj(PipeB.DownstreamJctIndex).JTank.DepthUnits
                            JctElevDiff = JctObj(PipeB.DownstreamJctIndex).JTank.PipeDepthElev(JctNumInPipe)
                            If JctObj(PipeB.DownstreamJctIndex).JTank.UsePipeElevation And UnitsExist(NameA) Then
                                JctElev = JctElevDiff * Convert_To_Feet(NameA)
                            ElseIf UnitsExist(NameA) Then
                                JctElev = CType(JctObj(PipeB.DownstreamJctIndex).JTank.LiquidElevationFt(LiqLevelEnum.LiqLevelInitial) - (JctElevDiff * Convert_To_Feet(NameA)), Single)
                            Else
                                JctElev = JctElevDiff
                            End If
                        Else
                            NameA = JctObj(PipeB.DownstreamJctIndex).ElevationUnits
                            JctElevDiff = JctObj(PipeB.DownstreamJctIndex).SpecificJunctionType.ElevationDelta(JctNumInPipe)
                            If UnitsExist(JctObj(PipeB.DownstreamJctIndex).ElevationUnits) And UnitsExist(NameA) Then
                                JctElev = (JctObj(PipeB.DownstreamJctIndex).Elevation * Convert_To_Feet(JctObj(PipeB.DownstreamJctIndex).ElevationUnits)) + (JctElevDiff * Convert_To_Feet(NameA))
                            Else
                                JctElev = JctElevDiff
                            End If
                        End If
                    End If
                Else
                    NameA = JctObj(PipeB.DownstreamJctIndex).ElevationUnits
                    JctElevDiff = JctObj(PipeB.DownstreamJctIndex).Elevation
                    JctElev = JctObj(PipeB.DownstreamJctIndex).JctElevation(JctIONumEnum.cJctElevationIn)
                End If
                If Single.IsNaN(JctElev) = True Then
                    JctElev = 0.0!
                End If
            End If

            If NumLengthSegments = 1 Then 'simple case of one pipe section
                ' Interpolation needs a real elevation at both ends. Example in feet: upstream
                ' 100, downstream 80, total 1000, NewLength 250. This gives ratio 0.25, elevDelta
                ' -20, and a junction at 95, converted back into the upstream units.
                If PipeAHasUpstreamJunction And PipeAHasDownstreamJunction Then
                    'generate ratio from old pipe length and new length(entered on forms)
                    'determine lengths and interpolate length using ratio
                    elevDelta = JctElev - UpstreamJunctionElev
                    ' When LengthTotal is 0 the dialog is skipped and NewLength stays 0, so the
                    ' ratio is 0/0 = NaN. PipeA then takes the upstream elevation and PipeB gets
                    ' no segment.
                    ratio = NewLength / LengthTotal
                    If Not Single.IsNaN(ratio) Then
                        'set elevation in junction
                        If UnitsExist(UpstreamJunctionElevUnits) Then
                            JctObj(NewJctIndex).Elevation = (UpstreamJunctionElev + (elevDelta * ratio)) * Convert_From_Feet(UpstreamJunctionElevUnits)
                            JctObj(NewJctIndex).ElevationUnits = UpstreamJunctionElevUnits
                        End If

                        If UnitsExist(PipeB.ElevationUnits) Then
                            NewElevA = (UpstreamJunctionElev + (elevDelta * ratio)) * Convert_From_Feet(PipeB.ElevationUnits)
                        Else
                            NewElevA = UpstreamJunctionElev + (elevDelta * ratio)
                        End If
                        PipeB.AddLengthSegment(NewLength, NewElevA)
                        If UnitsExist(PipeA.ElevationUnits) Then
                            NewElevB = JctElev * Convert_From_Feet(PipeA.ElevationUnits)
                        Else
                            NewElevB = JctElev
                        End If
                    Else
                        NewElevB = UpstreamJunctionElev
                    End If
                    PipeA.AddLengthSegment(LengthTotal - NewLength, NewElevB)
                Else
                    ' Without junctions at both ends there is nothing to interpolate between. Both
                    ' pieces get elevation 0 and the junction gets units "None".
                    PipeB.AddLengthSegment(NewLength, 0.0!)
                    PipeA.AddLengthSegment(LengthTotal - NewLength, 0.0!)
                    JctObj(NewJctIndex).Elevation = 0.0!
                    JctObj(NewJctIndex).ElevationUnits = "None"
                End If
            Else 'generate ratio from old pipe length and new length(entered on forms)
                'determine lengths and interpolate length using ratio
                If PipeAHasUpstreamJunction Then
                    If UnitsExist(PipeB.ElevationUnits) Then
                        ElevSegment(0) = UpstreamJunctionElev * Convert_From_Feet(PipeB.ElevationUnits)
                    Else
                        ElevSegment(0) = UpstreamJunctionElev
                    End If
                End If
                For i = 1 To NumLengthSegments
                    'compute length in pipe b 
                    If (lengthcounter + LengthSegment(i)) < NewLength Then
                        'add entire segment
                        PipeB.AddLengthSegment(LengthSegment(i), ElevSegment(i))
                        lengthcounter = lengthcounter + LengthSegment(i)
                    ElseIf lengthcounter < NewLength And (lengthcounter + LengthSegment(i)) > NewLength Then
                        'add only part of segment
                        'generate ratio from old pipe length and new length(entered on forms)
                        'determine lengths and interpolate elevation using ratio
                        seglengthA = NewLength - lengthcounter
                        diff = LengthSegment(i) - seglengthA
                        ratio = seglengthA / LengthSegment(i)
                        'set elevation
                        If (i - 1) <> 0 Or PipeAHasUpstreamJunction Then
                            elevDelta = ElevSegment(i) - ElevSegment(i - 1)
                        Else
                            elevDelta = 0.0!
                        End If
                        ' When the split falls inside the first segment, ElevSegment(0) holds the
                        ' upstream junction elevation. Without an upstream junction it is 0 and
                        ' elevDelta is 0 too, so the junction and PipeB's new end elevation are 0.
                        JctObj(NewJctIndex).Elevation = ElevSegment(i - 1) + (elevDelta * ratio)
                        JctObj(NewJctIndex).ElevationUnits = PipeB.ElevationUnits
                        PipeB.AddLengthSegment(seglengthA, ElevSegment(i - 1) + (elevDelta * ratio))
                        PipeA.AddLengthSegment(diff, ElevSegment(i))
                        lengthcounter = lengthcounter + LengthSegment(i)
                    ElseIf LengthSegment(i) + lengthcounter = NewLength Then
                        'end of pipe b
                        PipeB.AddLengthSegment(LengthSegment(i), ElevSegment(i))
                        JctObj(NewJctIndex).Elevation = ElevSegment(i) 'set elevation in junction
                        JctObj(NewJctIndex).ElevationUnits = PipeB.ElevationUnits
                        lengthcounter = lengthcounter + LengthSegment(i)
                    Else
                        'add segment to pipe a
                        PipeA.AddLengthSegment(LengthSegment(i), ElevSegment(i))
                        lengthcounter = lengthcounter + LengthSegment(i)
                    End If
                Next i
            End If

            'Determine what values to clear for losses
            If PipeAIsUpstream Then
                PipeA.Losses = 0.0
                PipeA.PipeLossString = ""
            Else
                PipeB.Losses = 0.0
                PipeB.PipeLossString = ""
            End If
            PipeA.UpdateTagOnly(NewPipeNum)

            DiagramWS.Document.LinksLayer.MoveBefore(Nothing, PipeA.GoPipe)

            PipeA.GoPipe.AFTPipe = PipeA
            SetupObjectLabel(PipeA.GoPipe)

            PipeA.GoPipe.SetPipeProperties(DiagramWS)


            Dim NewGoPointsA As New List(Of PointF)
            Dim NewGoPointsB As New List(Of PointF)

            ' Points 0..vertIndex stay with the old pipe (PipeB) and the rest go to the new pipe
            ' (PipeA). The split point closes the first list and opens the second, so both strokes
            ' meet there. Example: four points p0..p3 with vertIndex 1 give PipeB p0,p1,split and
            ' PipeA split,p2,p3. The "A" list belongs to PipeB.
            For vertexnum As Integer = 0 To CType(PipeB.GoPipe.RealLink, GoStroke).PointsCount - 1
                If vertexnum < vertIndex + 1 Then
                    NewGoPointsA.Add(CType(PipeB.GoPipe.RealLink, GoStroke).GetPoint(vertexnum))
                Else
                    NewGoPointsB.Add(CType(PipeB.GoPipe.RealLink, GoStroke).GetPoint(vertexnum))
                End If
            Next
            NewGoPointsA.Add(splitpoint)
            NewGoPointsB.Insert(0, splitpoint)

            CType(PipeB.GoPipe.RealLink, GoStroke).SetPoints(NewGoPointsA.ToArray())
            CType(PipeA.GoPipe.RealLink, GoStroke).SetPoints(NewGoPointsB.ToArray())


            'ensure connections are done properly
            'first remove old pipe from downstream junction
            'then add old and new pipe to junctions
            jIndex = PipeObj(OldPipeIndex).DownstreamJctIndex
            ' The new pipe now owns the old pipe's downstream end, so the downstream junction
            ' swaps the old pipe number for the new one.
            If jIndex <> 0 Then
                JctObj(jIndex).RemovePipe(PipeObj(OldPipeIndex).Number, False, False)
                JctObj(jIndex).AddPipe(PipeObj(NewPipeIndex).Number, -1, False, False)
            End If
            'junction removed from pipe and both pipes added,
            '  now if junctions in both pipes, add to junction
            JctObj(NewJctIndex).AddPipe(PipeObj(OldPipeIndex).Number, -1, False, False)
            JctObj(NewJctIndex).AddPipe(-PipeObj(NewPipeIndex).Number, -1, False, False)
            PipeB.WSLabelDefaultLocation = True
            PipeB.UpdateLabel(True)

            PipeA.WSLabelDefaultLocation = True
            PipeA.UpdateLabel(True)
            ' SetConnectedPipes runs first so that PipeConnectedAt finds the new pipe's slot. Only
            ' then are the saved K values and elevation delta copied into it.
            If DownstreamJunctionIndex > 0 Then
                'update pipe connections 
                JctObj(DownstreamJunctionIndex).SetConnectedPipes(True, False)
                JctNumInPipe = JctObj(DownstreamJunctionIndex).PipeConnectedAt(NewPipeNum)
                If JctNumInPipe > 0 Then
                    'udpate elevdelta
                    JctObj(DownstreamJunctionIndex).SpecificJunctionType.K_In(JctNumInPipe) = Kin
                    JctObj(DownstreamJunctionIndex).SpecificJunctionType.K_Out(JctNumInPipe) = Kout

                    If JctObj(DownstreamJunctionIndex).JctType = JunctionTypeEnum.TANK Then
                        JctObj(DownstreamJunctionIndex).JTank.PipeDepthElev(JctNumInPipe) = JctElevDiff
                    Else
                        JctObj(DownstreamJunctionIndex).SpecificJunctionType.ElevationDelta(JctNumInPipe) = JctElevDiff
                    End If
                End If
            End If

            'add new pipe and new junction to undo group
            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeB.Number, UndoRedoMgr.ActionSetTypeEnum.actionSetPipeSplit)
            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, PipeA.Number, UndoRedoMgr.ActionSetTypeEnum.actionSetPipeSplit)
            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctObj(NewJctIndex).Number, UndoRedoMgr.ActionSetTypeEnum.actionSetPipeSplit)

            FORMMDI(3) = False
            ScenarioMgr.ClearChecklistFlagForAllChildren(ChecklistEnum.checkListSectionPipes, True)
            FORMMDI(5) = False
            ScenarioMgr.ClearChecklistFlagForAllChildren(ChecklistEnum.checkListTransientControl, False)
        Else
            ' On cancel, only the junction already placed by the caller is recorded. Undo then
            ' removes that junction alone.
            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, JctObj(NewJctIndex).Number, UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcAdd)
        End If

    End Sub

    ''' <summary>
    ''' The JctIndex parameter shadows the form field of the same name. A JctIndex of 0 returns
    ''' False.
    ''' </summary>
    Private Function PipeVertexInterferes(ByRef JctIndex As Integer, ByRef X1 As Single, ByRef Y1 As Single, ByRef X2 As Single, ByRef Y2 As Single) As Boolean
        'X1 Y1 is new vertexX Y X2 Y2 is pipe vertex to check
        'This function checks to see if the new vertex is within line segment Ptr2 to Ptr1 where ptr2 is vertex2
        'Interferance route
        'J1 -S2 || | S1-J2 / where / is placed in by the user and routed points
        'J1 -S2 || S1 | | J2  This is routed around by the function as you can see S2 is Y2 X2
        'J1 -S2 ==      -JW where JW is where the point is insterted to route around
        ' | S1 | | J2  J1 is junction j2 is the other junction S1 and S2 are old pipe locations
        ' | |   /         The dividing slash is where the users routes
        ' | ==
        ' |S1 J2

        'Ptr2 is vertex2

        'Interferance routes
        'j1   = j1   = j1 = J1
        'S2   = S2   = S1 = S2
        'PW\   S2\   S1/\  S1
        '|  \J2  \ S1/  \
        'S1    S1  J2    J2

        'The slashed lines are routed around the junction, the PW point added by the program is not checked.

        'Non-Interferance routes
        'J1 -S2 = J1-S2   S2-J2 = S2-J1  If a pipe passes over the end of the line its okay
        '  S1-J2     S1-J1

        Dim JetHit As Boolean = False
        Dim PipeNumInJct As Integer
        Dim JctPipeIndex As Integer
        If JctIndex = 0 Then
            'Not a junction check so jump the loop.
        Else

            For PipeNumInJct = 1 To JctObj(JctIndex).NumberOfPipes
                'Scan into the junction data structure and retrieve the Pipe Index
                JctPipeIndex = JctObj(JctIndex).PipeIndex(PipeNumInJct)

                With PipeObj(JctPipeIndex)
                    ' A hit needs an axis-aligned segment from the new vertex (X1,Y1) toward
                    ' (X2,Y2), and a pipe at the junction that leaves along the same line in the
                    ' same direction. That pipe must also start exactly at X1 (or Y1). Diagonal
                    ' segments never hit. Comparisons are exact Single equality.
                    If X2 > X1 And Y1 = Y2 Then '------------------------left michigan ave tests
                        ' At the pipe's upstream end its first two vertices are tested, otherwise
                        ' its last two. Each pipe therefore needs at least two vertices.
                        If .UpstreamJctIndex = JctIndex Then
                            If .Xwksp(2) > .Xwksp(1) And .Ywksp(1) = .Ywksp(2) And .Ywksp(1) = Y1 Then
                                If .Xwksp(1) = X1 Then
                                    JetHit = True
                                    Exit For
                                End If
                            End If
                        Else
                            If .Xwksp(.NumVerticies) > .Xwksp(.NumVerticies - 1) And .Ywksp(.NumVerticies - 1) = .Ywksp(.NumVerticies) And .Ywksp(.NumVerticies) = Y1 Then
                                If .Xwksp(.NumVerticies) = X1 Then
                                    JetHit = True
                                    Exit For
                                End If
                            End If

                        End If
                    ElseIf X1 > X2 And Y1 = Y2 Then '----------------------  'Right Hand Michigan ave tests
                        If .UpstreamJctIndex = JctIndex Then
                            If .Xwksp(1) > .Xwksp(2) And .Ywksp(1) = .Ywksp(2) And .Ywksp(1) = Y1 Then
                                If .Xwksp(1) = X1 Then
                                    JetHit = True
                                    Exit For
                                End If
                            End If
                        Else
                            If .Xwksp(.NumVerticies - 1) > .Xwksp(.NumVerticies) And .Ywksp(.NumVerticies - 1) = .Ywksp(.NumVerticies) And .Ywksp(.NumVerticies) = Y1 Then
                                If .Xwksp(.NumVerticies) = X1 Then
                                    JetHit = True
                                    Exit For
                                End If
                            End If
                        End If

                    ElseIf Y2 > Y1 And X1 = X2 Then 'up michigan ave tests
                        If .UpstreamJctIndex = JctIndex Then
                            If .Ywksp(2) > .Ywksp(1) And .Xwksp(1) = .Xwksp(2) And .Xwksp(1) = X1 Then
                                If .Ywksp(1) = Y1 Then
                                    JetHit = True
                                    Exit For
                                End If
                            End If
                        Else
                            If .Ywksp(.NumVerticies) > .Ywksp(.NumVerticies - 1) And .Xwksp(.NumVerticies - 1) = .Xwksp(.NumVerticies) And .Xwksp(.NumVerticies) = X1 Then
                                If .Ywksp(.NumVerticies) = Y1 Then
                                    JetHit = True
                                    Exit For
                                End If
                            End If
                        End If
                    ElseIf Y1 > Y2 And X1 = X2 Then 'down michigan ave test
                        If .UpstreamJctIndex = JctIndex Then
                            If .Ywksp(1) > .Ywksp(2) And .Xwksp(1) = .Xwksp(2) And .Xwksp(1) = X1 Then
                                If .Ywksp(1) = Y1 Then
                                    JetHit = True
                                    Exit For
                                End If
                            End If
                        Else
                            If .Ywksp(.NumVerticies - 1) > .Ywksp(.NumVerticies) And .Xwksp(.NumVerticies - 1) = .Xwksp(.NumVerticies) And .Xwksp(.NumVerticies) = X1 Then
                                If .Ywksp(.NumVerticies) = Y1 Then
                                    JetHit = True
                                    Exit For
                                End If
                            End If
                        End If

                        'THERE IS A PROBLEM WITH INTERFERENCE BETWEEN DIFFERENT LOCATIONS DUE TO NAT OF THE FORMULA BEIN INCREASING AND DECREASING

                    Else
                    End If
                End With
            Next PipeNumInJct
        End If
        Return JetHit

    End Function

    Friend Sub HSC_Workspace_Scroll(eventSender As Object, eventArgs As ScrollEventArgs)
        Select Case eventArgs.Type
            ' The new position is applied only when scrolling ends, not on every thumb movement.
            Case ScrollEventType.EndScroll
                HSC_Workspace_Change(eventArgs.NewValue)
        End Select
    End Sub

    Friend Sub VSC_ToolboxScroll_Scroll(eventSender As Object, eventArgs As ScrollEventArgs)
        Select Case eventArgs.Type
            Case ScrollEventType.EndScroll
                VSC_ToolboxScroll_Change(eventArgs.NewValue)
        End Select
    End Sub

    Friend Sub VSC_Workspace_Scroll(eventSender As Object, eventArgs As ScrollEventArgs)
        Select Case eventArgs.Type
            Case ScrollEventType.EndScroll
                VSC_Workspace_Change(eventArgs.NewValue)
        End Select
    End Sub


    Friend Sub PIC_ToolboxBckgrnd_DragOver(sender As Object, e As DragEventArgs)
        ' Copy is offered whatever data is being dragged.
        e.Effect = DragDropEffects.Copy
    End Sub

    Friend Sub ToolStrip1_DragOver(sender As Object, e As DragEventArgs) Handles ToolStrip1.DragOver
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub DiagramWS_DragOver(sender As Object, e As DragEventArgs) Handles DiagramWS.DragOver
        ' A toolbox button dragged by IMG_Toolbox_MouseDown can be dropped on the workspace.
        If e.Data.GetDataPresent(GetType(ToolStripButton)) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' The dragged toolbox button is named IMGTOOLBOX plus the junction type number; that junction
    ''' is added where it is dropped, as a click in multiple-junction mode adds one. Shift splits a
    ''' pipe under it and Ctrl morphs a junction under it.
    ''' </summary>
    Private Sub DiagramWS_DragDrop(sender As Object, e As DragEventArgs) Handles DiagramWS.DragDrop
        If Not e.Data.GetDataPresent(GetType(ToolStripButton)) Then Exit Sub
        Dim ToolboxButton As ToolStripButton = CType(e.Data.GetData(GetType(ToolStripButton)), ToolStripButton)
        Dim UserCanceled As Boolean = False
        Graphics.ClearOutputWindows(False, True, True, UserCanceled, True)
        If UserCanceled Then Exit Sub

        Dim DropPoint As PointF = DiagramWS.ConvertViewToDoc(DiagramWS.PointToClient(New Point(e.X, e.Y)))
        Dim KeyDown As CtrlKeyDownEnum = CtrlKeyDownEnum.None
        If (e.KeyState And 4) = 4 Then KeyDown = CtrlKeyDownEnum.Shift
        If (e.KeyState And 8) = 8 Then KeyDown = KeyDown Or CtrlKeyDownEnum.Ctrl

        DiagramWS.StartTransaction()
        JunctionDragEnd(CInteger(ToUpperAFT(ToolboxButton.Name).Replace("IMGTOOLBOX", "")), DropPoint.X, DropPoint.Y, KeyDown)
        DiagramWS.FinishTransaction("Insert Junction")
    End Sub

    Private Sub DiagramWS_MouseEnter(sender As Object, e As EventArgs) Handles DiagramWS.MouseEnter, DiagramWS.MouseHover
        setcursor(False)
    End Sub

    ''' <summary>
    ''' Started by a right press in vw_MouseDown: when the button is still held at the interval, the
    ''' pipe or junction under the pointer shows its data, and vw_MouseUp then opens no menu.
    ''' </summary>
    Private Sub TimerRightMouseDown_Tick(sender As Object, e As EventArgs) Handles TimerRightMouseDown.Tick
        TimerRightMouseDown.Stop()
        Dim item As GoObject = DiagramWS.PickObject(True, True, DiagramWS.LastInput.DocPoint, False)
        If item Is Nothing Then Exit Sub
        If TypeOf item.Parent Is AFTView_Junction Then
            ToolTipPropertiesShown = True
            globalToolTipShow(CType(item.Parent, AFTView_Junction).AFTJunction, DiagramWS, PopUpConstants.popupSelectData, False)
        ElseIf TypeOf item.Parent Is AFTView_Pipe Then
            ToolTipPropertiesShown = True
            globalToolTipShow(CType(item.Parent, AFTView_Pipe).AFTPipe, DiagramWS, PopUpConstants.popupSelectData, False)
        End If
    End Sub



    '======================'======================OBJECT SINGLE CLICKED================================
    Friend Sub vw_ObjectSingleClicked(ByVal sender As Object, ByVal e As Northwoods.Go.GoObjectEventArgs) Handles DiagramWS.ObjectSingleClicked

        'This probably was phased out during GoXView programming
        If TypeOf e.GoObject Is AFTView_Annotation AndAlso WorkspaceMode <> workspaceModeEnum.workspaceModeAnnotate Then

            ' Annotations are stored only outside annotate mode.
            GoCurrentAnnotation = CType(e.GoObject, AFTView_Annotation)
        ElseIf TypeOf e.GoObject Is Graphics.AFTView_GraphAnnotation AndAlso WorkspaceMode <> workspaceModeEnum.workspaceModeGraphAnnotate Then
            GoCurrentAnnotation = CType(e.GoObject, Graphics.AFTView_GraphAnnotation)

        ElseIf TypeOf e.GoObject Is AFTDiagramImage Then
            ' Clicking a junction's picture selects the junction that owns it. CType throws if the
            ' parent is not an AFTView_Junction.
            GoCurrentJunction = CType(e.GoObject.Parent, AFTView_Junction)


            ' References to aftpics should return to the AFTView_Junction parent for clarity
            ' Picture of Picture has an imagecontainer parent
        ElseIf TypeOf e.GoObject Is AFTView_Junction Then
            GoCurrentJunction = CType(e.GoObject, AFTView_Junction)


        ElseIf TypeOf e.GoObject Is AFTView_Pipe Then
            GoCurrentPipe = CType(e.GoObject, AFTView_Pipe)

        Else
        End If


        'Set Selections
        UpdateSelectionCount(True, True)

        'Window State change as NEEDED
        PrimaryWindowTools.ChangeMenus(FORMMDI.PrimaryWindowActive)

        'Status Bar Update
        FORMMDI.UpdateStatusBarObjectInfo(False, False)
        ' A failure while building the status text is ignored, so the click still completes.
        ' Selection, menus and the status bar above are updated for every click, even when no type
        ' matched.
        Try
            If e.GoObject.Parent Is Nothing Then
                FORMMDI.displayStatus(TypeName(e.GoObject) & ": " & e.GoObject.Location.ToString)
            Else
                FORMMDI.displayStatus(TypeName(e.GoObject) & ": " & e.GoObject.Location.ToString & " Parent" & TypeName(e.GoObject.Parent) & " " & e.GoObject.Parent.Location.ToString)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Also called with no sender for Enter on a single selection and for a double-clicked label,
    ''' which stands for its pipe or junction.
    ''' </summary>
    Friend Sub vw_ObjectDoubleClicked(ByVal sender As Object, ByVal e As Northwoods.Go.GoObjectEventArgs) Handles DiagramWS.ObjectDoubleClicked
        Dim obj As GoObject = e.GoObject
        If TypeOf obj Is AFTDiagramLabel Then obj = CType(obj, AFTDiagramLabel).ParentObj
        Do Until obj Is Nothing OrElse TypeOf obj Is AFTView_Junction OrElse TypeOf obj Is AFTView_Pipe OrElse TypeOf obj Is AFTView_Annotation
            obj = obj.Parent
        Loop

        If TypeOf obj Is AFTView_Junction Then
            WorkspaceJctIndex = CType(obj, AFTView_Junction).AFTJunction.JctIndex
            IMG_Junction_DoubleClick(CType(obj, AFTView_Junction))
        ElseIf TypeOf obj Is AFTView_Pipe Then
            If WorkspaceMode = workspaceModeEnum.workspaceModeRenumberWizard Or PopupFlag Then Exit Sub
            WorkspaceJctIndex = 0
            WorkspacePipeIndex = CType(obj, AFTView_Pipe).AFTPipe.PipeIndex
            OpenSpecWindow(0, 0, If(ViewerVersion, specwinUsageEnum.specwinUsageDataReview, specwinUsageEnum.specwinUsageNormal))
            UndoFlag = editEnum.EditNone
        ElseIf TypeOf obj Is AFTView_Annotation Then
            GoCurrentAnnotation = CType(obj, AFTView_Annotation)
            LoadAnnotationForm(GoCurrentAnnotation.AFTAnnotation, True)
        End If
    End Sub

    ' Opens the spec window of pipe PipeIndex, as a double-click on the pipe does. Button and
    ' Shift are not used.
    Friend Sub LIN_Pipe_DblClick(ByVal Button As Integer, ByVal Shift As Integer, ByVal PipeIndex As Integer)
        If WorkspaceMode = workspaceModeEnum.workspaceModeRenumberWizard Or PopupFlag Then Exit Sub
        WorkspaceJctIndex = 0
        WorkspacePipeIndex = PipeIndex
        OpenSpecWindow(0, 0, If(ViewerVersion, specwinUsageEnum.specwinUsageDataReview, specwinUsageEnum.specwinUsageNormal))
    End Sub

    ' Sets the DiagramWS cursor for the drawing modes: the open hand in pan mode (the closed hand
    ' while MouseDown) and the cross in the pipe, junction and annotation drawing modes. In the
    ' other modes the view keeps the cursor its tools choose.
    Friend Sub setcursor(Optional ByVal MouseDown As Boolean = False)
        Select Case WorkspaceMode
            Case workspaceModeEnum.workspaceModePan
                DiagramWS.Cursor = If(MouseDown, CursorHandGrab, CursorHandOpen)
            Case workspaceModeEnum.workspaceModeDrawSinglePipe, workspaceModeEnum.workspaceModeDrawMultiplePipe, workspaceModeEnum.workspaceModeAnnotate, workspaceModeEnum.workspaceModeGraphAnnotate, workspaceModeEnum.workspaceModeDrawMultipleJunctions
                DiagramWS.Cursor = Cursors.Cross
        End Select
    End Sub


#End Region

End Class
