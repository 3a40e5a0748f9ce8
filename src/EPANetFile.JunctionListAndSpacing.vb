' Builds one list of common junctions for an imported EPANET network, then rescales and
' repositions all its coordinates. MakeAllJunctionList adds each junction, reservoir and tank that
' has a coordinate. It then places pumps, valves and check-valve pipes as junctions of their own,
' joined to their end nodes by short new pipes, using the lookup helpers further down. It reads a
' corrections dictionary of the kind FixSpecialJunctionNumbers fills, mapping an old valve or pump
' number as text to its new number, so that vertices stored under the old number can still be
' found. CorrectNodeSpacing works on the finished common junctions and vertices: it derives a
' scale factor from the tightest node spacing along pipes, flips Y, and shifts everything so the
' smallest X and Y land at 500. Most arrays here are read from index 1, so slot 0 is left out of
' the scans.
Imports System.Math
Imports DevExpress.XtraEditors.ViewInfo
Imports EGIS.ShapeFileLib

Partial Friend Class EPANetFile


#Region "Other functions"
    ''' <summary>
    ''' Fills import's common junction list in a fixed order: junctions, reservoirs, tanks, pumps,
    ''' valves, then check-valve pipes, and finally calls CombineOverlaidJcts and
    ''' CorrectSinglePointCurves on the result. Pumps and valves without stored coordinates are
    ''' placed between their end nodes and get connecting pipes numbered from
    ''' EPA_GetAvailablePipeNum upward. NextIndex goes up by one after each added pipe, so every new
    ''' pipe gets its own number.
    ''' </summary>
    Friend Sub MakeAllJunctionList(ByRef import As EPA_Info, ByVal jctcorrections As Dictionary(Of String, Integer))

        Dim jcts() As EPA_Jct = import.GetJcts
        Dim pumps() As EPA_Pump = import.GetPumps
        Dim resvrs() As EPA_Reservoir = import.GetResvrs
        Dim tanks() As EPA_Tank = import.GetTanks
        Dim valves() As EPA_Valve = import.GetValves
        Dim emitters() As EPA_Emitter = import.GetEmitters
        Dim pipes() As EPA_Pipe = import.GetPipes

        Dim i As Integer, NextIndex As Integer, IsPump As Boolean
        Dim HlpCoord As EPA_Coordinate, UpCoord As EPA_Coordinate, DownCoord As EPA_Coordinate
        Dim tmpPipe As EPA_Pipe, counter As Integer, TmpVert As System.Drawing.PointF, UpType As EPA_JunctionTypes, DownType As EPA_JunctionTypes
        Dim UpIndex As Integer, DownIndex As Integer, ActivePipe As EPA_Pipe
        Dim UpPipe As EPA_Pipe = Nothing, DownPipe As EPA_Pipe = Nothing
        Dim emitterindex As Integer
        Dim charDia As Double
        Dim charRoughness As Double
        Dim charLoss As Double
        Dim CoordExists As Boolean = False
        Dim VertID As Integer

        'First add all junctions
        NextIndex = import.EPA_GetAvailablePipeNum

        ' Nodes with no matching coordinate are skipped and never become common junctions. The
        ' loop index i goes to AddCommonJct as the node's position in its source array.
        For i = 1 To jcts.Length - 1
            HlpCoord = FindCoord(jcts(i).Number, import)

            If HlpCoord Is Nothing Then
                Continue For
            End If

            'The last parameter on the next line hard-codes the new jct as maintaining direction. Direction should actually be checked.
            emitterindex = FindEmitterIndex(jcts(i).Number, import)
            If jcts(i) Is Nothing Then ' This is to compensate for no vertex on the jct. May 2010.
            Else
                ' FindEmitterIndex returns 0 when no emitter carries this number, so 0 picks a
                ' plain Jct. Any other value is the emitter's array index, and it is stored with
                ' an Emitter-typed junction.
                If emitterindex = 0 Then
                    import.AddCommonJct(jcts(i).Name, jcts(i).Number, HlpCoord.X, HlpCoord.Y, EPA_JunctionTypes.Jct, i, 0, False)
                Else
                    import.AddCommonJct(jcts(i).Name, jcts(i).Number, HlpCoord.X, HlpCoord.Y, EPA_JunctionTypes.Emitter, i, emitterindex, False)
                End If
            End If
        Next


        ' Reservoirs and tanks get a fixed name instead of their own, pass emitter index 0, and,
        ' like junctions, are dropped when FindCoord finds no coordinate.
        For i = 1 To resvrs.Length - 1
            HlpCoord = FindCoord(resvrs(i).Number, import)

            If HlpCoord Is Nothing Then
                Continue For
            End If

            import.AddCommonJct("Reservoir", resvrs(i).Number, HlpCoord.X, HlpCoord.Y, EPA_JunctionTypes.Reservoir, i, 0, False)
        Next

        For i = 1 To tanks.Length - 1
            HlpCoord = FindCoord(tanks(i).Number, import)

            If HlpCoord Is Nothing Then
                Continue For
            End If

            import.AddCommonJct("Tank", tanks(i).Number, HlpCoord.X, HlpCoord.Y, EPA_JunctionTypes.Tank, i, 0, False)
        Next

        'Build a list of parameterized pumps
        For i = 1 To pumps.Length - 1
            ' A pump with stored coordinates is placed there directly, and in this pass it gets no
            ' connecting pipes and no vertex handling.
            If pumps(i).PumpCoordinatesSet Then
                import.AddCommonJct("Pump", pumps(i).Number, pumps(i).XCoord, pumps(i).YCoord, EPA_JunctionTypes.Pump, i, 0, False)
            Else 'New code July 2014
                ' FindJunctionIndexFromNumber searches junctions, then reservoirs, then tanks. On
                ' no match it returns 0 and leaves UpType as it was. UpType, UpCoord and UpPipe
                ' are declared once for the whole method, so a type matching none of the Select
                ' branches leaves the values from an earlier pump in place.
                UpIndex = FindJunctionIndexFromNumber(pumps(i).StartNode, jcts, resvrs, tanks, UpType)

                'Find the coordinates of the junction
                Select Case UpType
                    Case EPA_JunctionTypes.Jct
                        UpCoord = FindCoord(jcts(UpIndex).Number, import)
                        ' FindUpPipe gives the first pipe whose downstream end is this node, that
                        ' is, a pipe flowing into the pump's start node. Its size is reused later
                        ' for the new connecting pipes.
                        UpPipe = FindUpPipe(jcts(UpIndex).Number, import.GetPipes)

                    Case EPA_JunctionTypes.Reservoir
                        UpCoord = FindCoord(resvrs(UpIndex).Number, import)
                        UpPipe = FindUpPipe(resvrs(UpIndex).Number, import.GetPipes)

                    Case EPA_JunctionTypes.Tank
                        UpCoord = FindCoord(tanks(UpIndex).Number, import)
                        UpPipe = FindUpPipe(tanks(UpIndex).Number, import.GetPipes)
                End Select

                DownIndex = FindJunctionIndexFromNumber(pumps(i).EndNode, jcts, resvrs, tanks, DownType)
                'Find the coordinates of the junction
                Select Case DownType
                    Case EPA_JunctionTypes.Jct
                        DownCoord = FindCoord(jcts(DownIndex).Number, import)
                        ' FindDownPipe gives the first pipe whose upstream end is the pump's end
                        ' node, the fallback source of pipe characteristics when no upstream pipe
                        ' exists.
                        DownPipe = FindDownPipe(jcts(DownIndex).Number, import.GetPipes)

                    Case EPA_JunctionTypes.Reservoir
                        DownCoord = FindCoord(resvrs(DownIndex).Number, import)
                        DownPipe = FindDownPipe(resvrs(DownIndex).Number, import.GetPipes)

                    Case EPA_JunctionTypes.Tank
                        DownCoord = FindCoord(tanks(DownIndex).Number, import)
                        DownPipe = FindDownPipe(tanks(DownIndex).Number, import.GetPipes)
                End Select

                'find if there is a vertex on this pump
                If jctcorrections.ContainsValue(pumps(i).Number) Then 'if non-alpha characteristics of the ID of a link with a vertex were deleted, find the proper vertex.
                    ' The pump number is a value in the corrections dictionary only if it was
                    ' renumbered. GetKeyFromValue then gives the old number as text. For example,
                    ' with "7" mapped to 15, pump 15 resolves to VertID 7, so the vertex saved
                    ' under the old ID is still found.
                    If HasAlphaCharacters(GetKeyFromValue(jctcorrections, pumps(i).Number)) Then
                        ' With a key containing letters, the dictionary is indexed by the pump's
                        ' Name instead. The Dictionary indexer throws KeyNotFoundException if that
                        ' name is not a key.
                        VertID = jctcorrections(pumps(i).Name)
                    Else
                        VertID = CInt(GetKeyFromValue(jctcorrections, pumps(i).Number))
                    End If
                Else
                    ' A pump that was never renumbered looks up its vertex under its own current
                    ' number.
                    VertID = pumps(i).Number
                End If
                ' Index of the last vertex carrying VertID, or -1 when there is none. Both the
                ' placement below and the UpdateVertices calls depend on VertID.
                counter = GetLastVertexForPump_or_ValveFromID(import, VertID)

                ' The pump is skipped when its end node has no coordinate. It is also skipped when
                ' there is neither a vertex nor a start-node coordinate, since the midpoint needs
                ' two points.
                If DownCoord Is Nothing OrElse (counter = -1 AndAlso UpCoord Is Nothing) Then
                    Continue For
                End If
                ' With no vertex the pump sits midway between its end nodes, e.g. up (0,0) and
                ' down (100,40) give (50,20). Otherwise it sits midway between the last vertex and
                ' the down node, e.g. vertex (80,40) and down (100,40) give (90,40).
                If counter = -1 Then
                    TmpVert = New System.Drawing.PointF((DownCoord.X + UpCoord.X) / 2.0, (DownCoord.Y + UpCoord.Y) / 2.0)
                Else
                    TmpVert = New System.Drawing.PointF((import.GetVertices(counter).X + DownCoord.X) / 2.0, (import.GetVertices(counter).Y + DownCoord.Y) / 2.0)
                End If

                'Add the new pump junction
                import.AddCommonJct("Pump", pumps(i).Number, TmpVert.X, TmpVert.Y, EPA_JunctionTypes.Pump, i, 0, False)
                'Add the links for the new pump
                If UpPipe IsNot Nothing Then
                    ActivePipe = UpPipe
                Else
                    ActivePipe = DownPipe
                End If

                ' New links copy diameter, roughness and minor loss from the upstream pipe, else
                ' from the downstream pipe. With neither, the fixed values 2.067, 0.0018 and 0 are
                ' used.
                If ActivePipe IsNot Nothing Then
                    charDia = ActivePipe.Diameter
                    charRoughness = ActivePipe.Roughness
                    charLoss = ActivePipe.MinorLoss
                Else
                    charDia = 2.067
                    charRoughness = 0.0018
                    charLoss = 0
                End If

                Select Case UpType
                    Case EPA_JunctionTypes.Jct
                        ' When the start node is an upstream pump bookend, no pipe is added. The
                        ' existing pipe into it is rerouted to end at the pump, and
                        ' isDownstreamFormerLink records that change.
                        If jcts(UpIndex).Name = "Pump Bookend (upstream)" Then
                            UpPipe.DownstreamNumber = pumps(i).Number
                            UpPipe.isDownstreamFormerLink = True
                        Else
                            ' The new pipe has length 1, status OPEN, and runs from the start node
                            ' to the pump. UpdateVertices then links vertex VertID to this new
                            ' pipe number before NextIndex moves on.
                            import.AddPipe(NextIndex, jcts(UpIndex).Number, pumps(i).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                            import.UpdateVertices(VertID, NextIndex)
                            NextIndex += 1
                        End If

                    Case EPA_JunctionTypes.Reservoir
                        import.AddPipe(NextIndex, resvrs(UpIndex).Number, pumps(i).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                        import.UpdateVertices(VertID, NextIndex)
                        NextIndex += 1

                    Case EPA_JunctionTypes.Tank
                        import.AddPipe(NextIndex, tanks(UpIndex).Number, pumps(i).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                        import.UpdateVertices(VertID, NextIndex)
                        NextIndex += 1

                End Select

                Select Case DownType
                    Case EPA_JunctionTypes.Jct
                        If jcts(DownIndex).Name = "Pump Bookend (downstream)" Then
                            DownPipe.UpstreamNumber = pumps(i).Number
                            DownPipe.isUpstreamFormerLink = True
                        Else
                            ' The downstream link runs from the pump to the end node. Its two
                            ' Boolean flags are the reverse of the upstream link's, marking the
                            ' pump at the other end of the pipe.
                            import.AddPipe(NextIndex, pumps(i).Number, jcts(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                            import.UpdateVertices(VertID, NextIndex)
                            NextIndex += 1
                        End If

                    Case EPA_JunctionTypes.Reservoir
                        import.AddPipe(NextIndex, pumps(i).Number, resvrs(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                        import.UpdateVertices(VertID, NextIndex)
                        NextIndex += 1

                    Case EPA_JunctionTypes.Tank
                        import.AddPipe(NextIndex, pumps(i).Number, tanks(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                        import.UpdateVertices(VertID, NextIndex)
                        NextIndex += 1

                End Select
            End If
        Next

        'Build a list of lineguides with valves
        For i = 1 To valves.Length - 1

            'New bit here Sep 2016. Use stored valve coordinates if they exist.
            If valves(i).ValveCoordinatesSet Then
                ' As with pumps, stored valve coordinates place the valve directly, and no
                ' connecting pipes are made for it here.
                import.AddCommonJct("Valve", valves(i).Number, valves(i).XCoord, valves(i).YCoord, EPA_JunctionTypes.Valve, i, 0, False)
            Else
                'Find the coordinates of the upstream junction
                UpIndex = FindJunctionIndexFromNumber(valves(i).StartNode, jcts, resvrs, tanks, UpType)
                DownIndex = FindJunctionIndexFromNumber(valves(i).EndNode, jcts, resvrs, tanks, DownType)

                ' Both end nodes must resolve to an index above 0, which
                ' FindJunctionIndexFromNumber uses for found. Otherwise the valve gets no junction
                ' and no pipes at all.
                If UpIndex > 0 And DownIndex > 0 Then
                    'Find the coordinates of the junction
                    Select Case UpType
                        Case EPA_JunctionTypes.Jct
                            UpCoord = FindCoord(jcts(UpIndex).Number, import)
                            UpPipe = FindUpPipe(jcts(UpIndex).Number, import.GetPipes)

                        Case EPA_JunctionTypes.Reservoir
                            UpCoord = FindCoord(resvrs(UpIndex).Number, import)
                            UpPipe = FindUpPipe(resvrs(UpIndex).Number, import.GetPipes)

                        Case EPA_JunctionTypes.Tank
                            UpCoord = FindCoord(tanks(UpIndex).Number, import)
                            UpPipe = FindUpPipe(tanks(UpIndex).Number, import.GetPipes)

                    End Select
                    'Find the coordinates of the junction
                    Select Case DownType
                        Case EPA_JunctionTypes.Jct
                            DownCoord = FindCoord(jcts(DownIndex).Number, import)
                            DownPipe = FindDownPipe(jcts(DownIndex).Number, import.GetPipes)

                        Case EPA_JunctionTypes.Reservoir
                            DownCoord = FindCoord(resvrs(DownIndex).Number, import)
                            DownPipe = FindDownPipe(resvrs(DownIndex).Number, import.GetPipes)

                        Case EPA_JunctionTypes.Tank
                            DownCoord = FindCoord(tanks(DownIndex).Number, import)
                            DownPipe = FindDownPipe(tanks(DownIndex).Number, import.GetPipes)

                    End Select

                    'find if there is a vertex on this valve
                    If jctcorrections.ContainsValue(valves(i).Number) Then 'if non-alpha characteristics of the ID of a link with a vertex were deleted, find the proper vertex.
                        ' The vertex lookup mirrors the pump case: a renumbered valve is found
                        ' through its old number, or through its Name when the old key contains
                        ' letters. This valve branch does not check for a missing coordinate
                        ' before the midpoint below.
                        If HasAlphaCharacters(GetKeyFromValue(jctcorrections, valves(i).Number)) Then
                            counter = GetLastVertexForPump_or_ValveFromID(import, jctcorrections(valves(i).Name))
                        Else
                            counter = GetLastVertexForPump_or_ValveFromID(import, CInt(GetKeyFromValue(jctcorrections, valves(i).Number)))
                        End If
                    Else
                        counter = GetLastVertexForPump_or_ValveFromID(import, valves(i).Number)
                    End If

                    ' Placement follows the pump rule: the midpoint of the end nodes, or of the
                    ' last vertex and the down node when a vertex exists.
                    If counter = -1 Then
                        TmpVert = New System.Drawing.PointF((DownCoord.X + UpCoord.X) / 2.0, (DownCoord.Y + UpCoord.Y) / 2.0)
                    Else
                        TmpVert = New System.Drawing.PointF((import.GetVertices(counter).X + DownCoord.X) / 2.0, (import.GetVertices(counter).Y + DownCoord.Y) / 2.0)
                    End If

                    'Add the new valve junction
                    import.AddCommonJct("Valve", valves(i).Number, TmpVert.X, TmpVert.Y, EPA_JunctionTypes.Valve, i, 0, False)

                    'Add the links for the new valve
                    If UpPipe IsNot Nothing Then
                        ActivePipe = UpPipe
                    Else
                        ActivePipe = DownPipe
                    End If

                    If ActivePipe IsNot Nothing Then
                        charDia = ActivePipe.Diameter
                        charRoughness = ActivePipe.Roughness
                        charLoss = ActivePipe.MinorLoss
                    Else
                        charDia = 2.067
                        charRoughness = 0.0018
                        charLoss = 0
                    End If

                    Select Case UpType
                        Case EPA_JunctionTypes.Jct
                            ' An upstream valve bookend makes the existing inflow pipe end at the
                            ' valve instead of adding a new pipe.
                            If jcts(UpIndex).Name = "Valve Bookend (upstream)" Then
                                UpPipe.DownstreamNumber = valves(i).Number
                                UpPipe.isDownstreamFormerLink = True
                            Else
                                import.AddPipe(NextIndex, jcts(UpIndex).Number, valves(i).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                                ' In the valve branches, vertices are reassigned under the valve's
                                ' current number, whereas the pump branches use the resolved
                                ' VertID.
                                import.UpdateVertices(valves(i).Number, NextIndex)
                                NextIndex += 1
                            End If

                        Case EPA_JunctionTypes.Reservoir
                            import.AddPipe(NextIndex, resvrs(UpIndex).Number, valves(i).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                            import.UpdateVertices(valves(i).Number, NextIndex)
                            NextIndex += 1

                        Case EPA_JunctionTypes.Tank
                            import.AddPipe(NextIndex, tanks(UpIndex).Number, valves(i).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                            import.UpdateVertices(valves(i).Number, NextIndex)
                            NextIndex += 1

                    End Select

                    Select Case DownType
                        Case EPA_JunctionTypes.Jct
                            ' A downstream valve bookend makes the existing outflow pipe start at
                            ' the valve, flagged through isUpstreamFormerLink.
                            If jcts(DownIndex).Name = "Valve Bookend (downstream)" Then
                                DownPipe.UpstreamNumber = valves(i).Number
                                DownPipe.isUpstreamFormerLink = True
                            Else
                                import.AddPipe(NextIndex, valves(i).Number, jcts(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                                import.UpdateVertices(valves(i).Number, NextIndex)
                                NextIndex += 1
                            End If

                        Case EPA_JunctionTypes.Reservoir
                            import.AddPipe(NextIndex, valves(i).Number, resvrs(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                            import.UpdateVertices(valves(i).Number, NextIndex)
                            NextIndex += 1

                        Case EPA_JunctionTypes.Tank
                            import.AddPipe(NextIndex, valves(i).Number, tanks(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                            import.UpdateVertices(valves(i).Number, NextIndex)
                            NextIndex += 1

                    End Select
                End If
            End If

        Next

        'build a list of check valves
        For i = 1 To pipes.Length - 1
            ' Each pipe with CV status becomes a valve junction between its two end nodes, no
            ' matter whether it has vertices or stored coordinates.
            If pipes(i).Status = EPA_PipeStatus.CV Then
                'Find the coordinates of the upstream junction
                UpIndex = FindJunctionIndexFromNumber(pipes(i).UpstreamNumber, jcts, resvrs, tanks, UpType)
                DownIndex = FindJunctionIndexFromNumber(pipes(i).DownstreamNumber, jcts, resvrs, tanks, DownType)
                If UpIndex > 0 And DownIndex > 0 Then
                    'Find the coordinates of the junction
                    Select Case UpType
                        Case EPA_JunctionTypes.Jct
                            UpCoord = FindCoord(jcts(UpIndex).Number, import)
                            UpPipe = FindUpPipe(jcts(UpIndex).Number, import.GetPipes)

                        Case EPA_JunctionTypes.Reservoir
                            UpCoord = FindCoord(resvrs(UpIndex).Number, import)
                            UpPipe = FindUpPipe(resvrs(UpIndex).Number, import.GetPipes)

                        Case EPA_JunctionTypes.Tank
                            UpCoord = FindCoord(tanks(UpIndex).Number, import)
                            UpPipe = FindUpPipe(tanks(UpIndex).Number, import.GetPipes)

                    End Select

                    'Find the coordinates of the junction
                    Select Case DownType
                        Case EPA_JunctionTypes.Jct
                            DownCoord = FindCoord(jcts(DownIndex).Number, import)
                            DownPipe = FindDownPipe(jcts(DownIndex).Number, import.GetPipes)

                        Case EPA_JunctionTypes.Reservoir
                            DownCoord = FindCoord(resvrs(DownIndex).Number, import)
                            DownPipe = FindDownPipe(resvrs(DownIndex).Number, import.GetPipes)

                        Case EPA_JunctionTypes.Tank
                            DownCoord = FindCoord(tanks(DownIndex).Number, import)
                            DownPipe = FindDownPipe(tanks(DownIndex).Number, import.GetPipes)

                    End Select

                    'Check valves at present only work on the basis of no pipe dimensions.
                    'Valve dimension issues need to be addressed for this to work properly.

                    TmpVert = New System.Drawing.PointF((DownCoord.X + UpCoord.X) / 2.0, (DownCoord.Y + UpCoord.Y) / 2.0)
                    ' A check valve gets a fresh number, the smallest positive one not used by a
                    ' junction in EPAInfo.allJcts. It is passed to AddCommonJct with the pipe's
                    ' index i and True as the last argument, unlike the other node kinds, which
                    ' pass False.
                    Dim NewCVEPANumber As Integer = GetNewCheckValveEPANumber()
                    'Add the new valve junction
                    import.AddCommonJct("Valve", NewCVEPANumber, TmpVert.X, TmpVert.Y, EPA_JunctionTypes.Valve, i, 0, True)

                    'Add the links for the new valve
                    If UpPipe IsNot Nothing Then
                        ActivePipe = UpPipe
                    Else
                        ActivePipe = DownPipe
                    End If

                    If ActivePipe IsNot Nothing Then
                        charDia = ActivePipe.Diameter
                        charRoughness = ActivePipe.Roughness
                        charLoss = ActivePipe.MinorLoss
                    Else
                        charDia = 2.067
                        charRoughness = 0.0018
                        charLoss = 0
                    End If

                    Select Case UpType
                        Case EPA_JunctionTypes.Jct
                            If jcts(UpIndex).Name = "Valve Bookend (upstream)" Then
                                UpPipe.DownstreamNumber = NewCVEPANumber
                                UpPipe.isDownstreamFormerLink = True
                            Else
                                ' Check-valve links get no UpdateVertices call, so no vertex is
                                ' reassigned to them.
                                import.AddPipe(NextIndex, jcts(UpIndex).Number, NewCVEPANumber, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                                NextIndex += 1
                            End If

                        Case EPA_JunctionTypes.Reservoir
                            import.AddPipe(NextIndex, resvrs(UpIndex).Number, NewCVEPANumber, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                            NextIndex += 1

                        Case EPA_JunctionTypes.Tank
                            import.AddPipe(NextIndex, tanks(UpIndex).Number, NewCVEPANumber, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                            NextIndex += 1

                    End Select

                    Select Case DownType
                        Case EPA_JunctionTypes.Jct
                            If jcts(DownIndex).Name = "Valve Bookend (downstream)" Then
                                DownPipe.UpstreamNumber = NewCVEPANumber
                                DownPipe.isUpstreamFormerLink = True
                            Else
                                ' The outflow link runs from the check valve to the end node, with
                                ' the same flag order as the other downstream links.
                                import.AddPipe(NextIndex, NewCVEPANumber, jcts(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                                NextIndex += 1
                            End If

                        Case EPA_JunctionTypes.Reservoir
                            import.AddPipe(NextIndex, NewCVEPANumber, resvrs(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                            NextIndex += 1

                        Case EPA_JunctionTypes.Tank
                            import.AddPipe(NextIndex, NewCVEPANumber, tanks(DownIndex).Number, 1, charDia, charRoughness, charLoss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                            NextIndex += 1

                    End Select

                End If
            End If
        Next

        'Go thru all pipes and determine if any of them have both end nodes overlaid. If so, note this
        '   so that the GIS shapefile writer can combine into a multipart polyline.

        import.CombineOverlaidJcts()

        'Code added here to check for 1 point in curves and add a second point if this is the case 
        'so that no curve errors occur.
        import.CorrectSinglePointCurves()

    End Sub
    ''' <summary>
    ''' Returns the smallest positive integer that no non-Nothing entry of EPAInfo.allJcts uses as
    ''' its Number. For example, with numbers 1, 2 and 4 in use it returns 3.
    ''' </summary>
    Private Function GetNewCheckValveEPANumber() As Integer
        Dim ID As Integer = 0
        'Check Valves don't always have vertices and so are given an ID here. 
        'They are not stored perpetually so a new ID may be needed for every export.
        'Vertex IDs are stored on each import so every valve always has a number and is also named like its neighbors, even thouh valves almost never have names.
        'Also, only bidirected check valves can be communicated across from GIS junction lines to EPANet junctions and pipes.
Again:
        ' Every collision restarts the whole scan with the next candidate through GoTo. The cost
        ' therefore grows with both the list length and the number of low numbers already taken.
        ID += 1
        For Each jct As EPA_CommonJct In EPAInfo.allJcts
            If jct IsNot Nothing Then
                If jct.Number = ID Then GoTo Again
            End If
        Next
        Return ID
    End Function
    ''' <summary>
    ''' Returns the index of the last vertex (from index 1) whose Number equals ID, or -1 if none
    ''' matches. The callers treat -1 as no vertex.
    ''' </summary>
    Private Function GetLastVertexForPump_or_ValveFromID(ByRef import As EPA_Info, ByVal ID As Integer) As Integer
        'Find any vertex with a number associated
        Dim Verts() As EPA_Vertex = import.GetVertices
        Dim VertIndex As Integer = -1

        Dim i As Integer
        ' The scan does not stop at the first hit, so with several vertices for one ID the highest
        ' index wins.
        For i = 1 To Verts.Length - 1
            If Verts(i).Number = ID Then
                VertIndex = i
            End If
        Next

        Return VertIndex

    End Function
    ''' <summary>
    ''' Gives True as soon as any vertex from index 1 carries ID. It finds the same vertices as
    ''' GetLastVertexForPump_or_ValveFromID but does not say which one.
    ''' </summary>
    Private Function VertExistsForPump_or_Valve(ByRef import As EPA_Info, ByVal ID As Integer) As Boolean
        'Find any vertex with a number associated
        Dim Verts() As EPA_Vertex = import.GetVertices

        Dim i As Integer
        For i = 1 To Verts.Length - 1
            If Verts(i).Number = ID Then
                Return True
            End If
        Next

        Return False

    End Function
    ''' <summary>
    ''' Returns the first key met in the dictionary's enumeration whose value equals value. With no
    ''' match the function ends without Return and so yields Nothing.
    ''' </summary>
    Public Function GetKeyFromValue(ByVal corrections As Dictionary(Of String, Integer), ByVal value As Integer) As String
        Dim key As String
        For Each key In corrections.Keys
            If corrections(key) = value Then
                Return key
            End If
        Next
    End Function
    ''' <summary>
    ''' Moves valve and pump numbers that collide with or lie below real node numbers to fresh
    ''' numbers above the highest junction, reservoir and tank number. It changes the passed arrays
    ''' in place and records each change as old number text mapped to new number in corrections.
    ''' </summary>
    Friend Sub FixSpecialJunctionNumbers(ByVal jcts() As EPA_Jct, ByVal resvrs() As EPA_Reservoir, ByVal tanks() As EPA_Tank, ByVal valves() As EPA_Valve, ByVal pumps() As EPA_Pump, ByRef corrections As Dictionary(Of String, Integer), ByRef import As EPA_Info)
        Dim i As Integer
        Dim OldNumber As Integer

        Dim CurrentNum As Integer = 0

        'Get the highest number of jcts
        For i = 1 To jcts.Length - 1
            If jcts(i).Number > CurrentNum Then
                ' Bookend junctions are left out of the maximum, so their numbers do not push the
                ' starting point for renumbering upward.
                If jcts(i).Name <> "Pump Bookend (upstream)" And jcts(i).Name <> "Pump Bookend (downstream)" And jcts(i).Name <> "Valve Bookend (upstream)" And jcts(i).Name <> "Valve Bookend (downstream)" Then
                    CurrentNum = jcts(i).Number
                End If
            End If
        Next

        'Get highest number of reservoirs
        For i = 1 To resvrs.Length - 1
            If resvrs(i).Number > CurrentNum Then
                CurrentNum = resvrs(i).Number
            End If
        Next
        'Get highest number of tanks
        For i = 1 To tanks.Length - 1
            If tanks(i).Number > CurrentNum Then
                CurrentNum = tanks(i).Number
            End If
        Next

        ' For example, junctions up to 10, reservoirs up to 12 and tanks up to 9 give CurrentNum
        ' 13 as the first candidate.
        CurrentNum += 1 'So the first valve number is even higher.

        'Check for valves
        For i = 1 To valves.Length - 1
            ' CurrentNum grows each time a number is handed out, so this threshold rises too. A
            ' later valve or pump numbered between the original threshold and the current
            ' CurrentNum is renumbered as well.
            If valves(i).Number < CurrentNum Then
                'The valve number is less than the highest number of a real junction, tank or reservoir.
                'Change the valve number to the next available number
                Do While IsSpecialNumberTaken(CurrentNum, valves, pumps)
                    CurrentNum += 1
                Loop
                ' Dictionary.Add throws on a repeated key, so an old number shared by two
                ' renumbered valves or pumps stops the method here.
                corrections.Add(CStr(valves(i).Number), CurrentNum)
                OldNumber = valves(i).Number
                valves(i).Number = CurrentNum
                CurrentNum += 1
            End If
        Next

        'Check for pumps
        For i = 1 To pumps.Length - 1
            If pumps(i).Number < CurrentNum Then
                'The pump number is less than the highest number of a real junction, tank or reservoir.
                'Change the pump number to the next available number
                Do While IsSpecialNumberTaken(CurrentNum, valves, pumps)
                    CurrentNum += 1
                Loop
                corrections.Add(CStr(pumps(i).Number), CurrentNum)
                OldNumber = pumps(i).Number
                pumps(i).Number = CurrentNum
                CurrentNum += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Linear scan of valves and then pumps, from index 1, for an equal Number.
    ''' </summary>
    Friend Shared Function IsSpecialNumberTaken(ByVal number As Integer, ByVal valves() As EPA_Valve, ByVal pumps() As EPA_Pump) As Boolean
        Dim i As Integer
        For i = 1 To valves.Length - 1
            If valves(i).Number = number Then Return True
        Next
        For i = 1 To pumps.Length - 1
            If pumps(i).Number = number Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Messages pile up in Errortext, one per line, instead of being shown at once.
    ''' </summary>
    Public Sub ShowMsg(ByVal txt As String)
        Errortext &= txt & vbCrLf
    End Sub

    ''' <summary>
    ''' Scales and moves all common junctions and vertices in place. First it finds the smallest
    ''' axis spacing between the two ends of a pipe, then it flips Y about the top of the layout,
    ''' and last it shifts the layout so the smallest X and Y become 500.
    ''' </summary>
    Friend Sub CorrectNodeSpacing(ByVal import As EPA_Info)

        Dim i As Integer
        Dim pipes() As EPA_Pipe = import.GetPipes
        Dim commonjcts() As EPA_CommonJct = import.GetCommonJcts
        Dim UpperCommonjct As EPA_CommonJct = Nothing
        Dim LowerCommonJct As EPA_CommonJct = Nothing

        Dim DeltaX As Double
        Dim DeltaY As Double

        ' Spacings of 32 or more never change the scale. Only closer node pairs can shrink
        ' NewestSpacingX or NewestSpacingY below this start value.
        Const SmallestTypicalSpacing As Double = 32 '32 feet. Here and in EPAFileExport.vb
        Dim NewestSpacingX As Double = SmallestTypicalSpacing
        Dim NewestSpacingY As Double = SmallestTypicalSpacing

        'Start bounding x & y
        'ALL d-data stuff is now moved up by 500.

        Dim upperBoundX As Double = Double.MinValue
        Dim lowerBoundX As Double = Double.MaxValue
        Dim upperboundY As Double = Double.MinValue
        Dim lowerBoundY As Double = Double.MaxValue

        Const targetminX As Double = 500
        Const targetminY As Double = 500
        Dim bInvertY As Boolean = True

        Dim jctflipY As Double

        ' Only the first pipe leaving each junction is measured. UpperCommonjct is the junction
        ' itself, found again by number, and LowerCommonJct is that pipe's downstream node.
        For Each jct As EPA_CommonJct In import.GetCommonJcts
            If jct IsNot Nothing Then
                UpperCommonjct = Nothing
                LowerCommonJct = Nothing

                ' This pipe scan starts at index 0 and skips Nothing entries, unlike the 1-based
                ' loops elsewhere.
                For i = 0 To pipes.Length - 1
                    If pipes(i) IsNot Nothing Then

                        If pipes(i).UpstreamNumber = jct.Number Then
                            UpperCommonjct = FindCommonJunctionFromNumber(pipes(i).UpstreamNumber, import.GetCommonJcts)
                            LowerCommonJct = FindCommonJunctionFromNumber(pipes(i).DownstreamNumber, import.GetCommonJcts)
                            Exit For
                        End If

                    End If
                Next

                ' Both ends of every measured pipe widen the Y bounds used for the flip below.
                ' Junctions with no outgoing pipe do not count toward them.
                If UpperCommonjct Is Nothing Then
                Else
                    'Find lower bound and upper bounds
                    upperboundY = Max(upperboundY, UpperCommonjct.Y)
                    lowerBoundY = Min(lowerBoundY, UpperCommonjct.Y)
                End If

                If LowerCommonJct Is Nothing Then
                Else
                    'Find lower bound and upper bounds
                    upperboundY = Max(upperboundY, LowerCommonJct.Y)
                    lowerBoundY = Min(lowerBoundY, LowerCommonJct.Y)
                End If

                If UpperCommonjct IsNot Nothing And LowerCommonJct IsNot Nothing Then
                    'Find delta Y between these two junctions
                    DeltaX = Abs(LowerCommonJct.X - UpperCommonjct.X)
                    DeltaY = Abs(LowerCommonJct.Y - UpperCommonjct.Y)

                    ' A pair counts only when it is closer than 32 on both axes.
                    If DeltaX < SmallestTypicalSpacing And DeltaY < SmallestTypicalSpacing Then
                        ' I believe that zero results when the spacing is less than some tolerance.
                        ' From 0.0001 to 0 so that zero isn't set unless values are actually 0.
                        If ((DeltaX > 0 And DeltaX < 0.0001) Or (DeltaY > 0 And DeltaY < 0.0001)) Then
                            'A problem arises if we have a very small jct like 0.00001.
                            'We shouldn't change the global value, but is is ok to print and examine it.
                            Debug.Print(DeltaX.ToString & " " & DeltaY.ToString)

                        Else
                            ' Only the larger of the two deltas counts. E.g. DeltaX 8 and DeltaY 2
                            ' update NewestSpacingX to 8, while DeltaX 3 and DeltaY 5 update
                            ' NewestSpacingY to 5.
                            If DeltaX > DeltaY And DeltaX > 0 Then
                                NewestSpacingX = Min(DeltaX, NewestSpacingX)
                            Else
                                If DeltaY > 0 Then NewestSpacingY = Min(DeltaY, NewestSpacingY)
                            End If

                        End If

                    End If
                End If

            End If
        Next

        ' Both spacings start at 32 and are only lowered by positive deltas, so the factor is 1 or
        ' more. E.g. X 8 and Y 32 give 32/8 = 4. X 32 and Y 5 skip the X branch and give 32/5 =
        ' 6.4.
        If NewestSpacingX >= SmallestTypicalSpacing And NewestSpacingY >= SmallestTypicalSpacing Then
            import.ScalingFactor = 1
        ElseIf NewestSpacingX > 0 And NewestSpacingX < NewestSpacingY Then
            import.ScalingFactor = SmallestTypicalSpacing / NewestSpacingX
        ElseIf NewestSpacingY > 0 Then
            import.ScalingFactor = SmallestTypicalSpacing / NewestSpacingY
        Else
            import.ScalingFactor = 1
        End If

        'Second part of algorithm to determine width

        Dim vtxarray() As EPA_Vertex = import.GetVertices
        ' All vertex Y values join the junction-based bounds, so upperboundY is the highest Y
        ' found anywhere in the layout before the flip.
        For i = 1 To vtxarray.Length - 1
            upperboundY = Max(upperboundY, vtxarray(i).Y)
            lowerBoundY = Min(lowerBoundY, vtxarray(i).Y)
        Next


        Dim alljunctions() As EPA_CommonJct
        alljunctions = import.GetCommonJcts()
        For i = 1 To alljunctions.Length - 1
            ' bInvertY is set True above and never changed, so this branch always runs. E.g.
            ' upperboundY 900 and a Y of 100 give 900 + 500 - 100 = 1300, which is then scaled,
            ' giving 2600 at factor 2.
            If bInvertY = True Then
                jctflipY = upperboundY + targetminY - alljunctions(i).Y
                import.SetCommonCoords(i, alljunctions(i).X * import.ScalingFactor, jctflipY * import.ScalingFactor)
            Else
                import.SetCommonCoords(i, alljunctions(i).X * import.ScalingFactor, alljunctions(i).Y * import.ScalingFactor)
            End If
        Next

        For i = 1 To vtxarray.Length - 1
            If bInvertY = True Then
                jctflipY = upperboundY + targetminY - vtxarray(i).Y
                import.SetVertex(i, vtxarray(i).X * import.ScalingFactor, jctflipY * import.ScalingFactor)
            Else
                import.SetVertex(i, vtxarray(i).X * import.ScalingFactor, vtxarray(i).Y * import.ScalingFactor)
            End If
        Next


        'Now translate origin to fit on screen
        lowerBoundX = Double.MaxValue
        lowerBoundY = Double.MaxValue
        Dim DeltaDeltaX As Double = 0
        Dim DeltaDeltaY As Double = 0

        ' The minimum X and Y are taken over the entries of alljunctions and vtxarray as they are
        ' read at this point.
        For i = 1 To alljunctions.Length - 1
            lowerBoundX = Min(lowerBoundX, alljunctions(i).X)
            lowerBoundY = Min(lowerBoundY, alljunctions(i).Y)
        Next

        For i = 1 To vtxarray.Length - 1
            lowerBoundX = Min(lowerBoundX, vtxarray(i).X)
            lowerBoundY = Min(lowerBoundY, vtxarray(i).Y)
        Next

        ' The shift puts the minimum at 500 on each axis. E.g. a minimum X of 240 gives
        ' DeltaDeltaX 260, and one of 900 gives -400.
        DeltaDeltaX = targetminX - lowerBoundX
        DeltaDeltaY = targetminY - lowerBoundY

        For i = 1 To alljunctions.Length - 1
            import.SetCommonCoords(i, alljunctions(i).X + DeltaDeltaX, alljunctions(i).Y + DeltaDeltaY)
        Next

        For i = 1 To vtxarray.Length - 1
            import.SetVertex(i, vtxarray(i).X + DeltaDeltaX, vtxarray(i).Y + DeltaDeltaY)
        Next

    End Sub

    ''' <summary>
    ''' Returns the first pipe from index 1 whose downstream end is number, i.e. one flowing into
    ''' that node. With none, the function ends without Return and yields Nothing.
    ''' </summary>
    Friend Function FindUpPipe(ByVal number As Integer, ByVal pipes() As EPA_Pipe) As EPA_Pipe
        Dim i As Integer
        For i = 1 To pipes.Length - 1
            If pipes(i).DownstreamNumber = number Then
                Return pipes(i)
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the first pipe from index 1 whose upstream end is number, i.e. one leaving that
    ''' node, or Nothing when there is none.
    ''' </summary>
    Friend Shared Function FindDownPipe(ByVal number As Integer, ByVal pipes() As EPA_Pipe) As EPA_Pipe
        Dim i As Integer
        For i = 1 To pipes.Length - 1
            If pipes(i).UpstreamNumber = number Then
                Return pipes(i)
            End If
        Next
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is an Object. It holds the first common junction
    ''' from index 1 with this number, or Nothing, and callers assign it back to EPA_CommonJct.
    ''' </summary>
    Friend Shared Function FindCommonJunctionFromNumber(ByVal number As Integer, ByVal allJcts() As EPA_CommonJct)
        Dim i As Integer

        For i = 1 To allJcts.Length - 1
            If allJcts(i).Number = number Then
                Return allJcts(i)
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the array index of the pipe with this number. With no match it yields 0, the unused
    ''' slot, which callers can test for.
    ''' </summary>
    Friend Shared Function FindPipeIndexFromNumber(ByVal number As Integer, ByVal pipes() As EPA_Pipe) As Integer
        Dim i As Integer

        For i = 1 To pipes.Length - 1
            If pipes(i).Number = number Then
                Return i
            End If
        Next

    End Function

    ''' <summary>
    ''' Search order is junctions, reservoirs, then tanks, so a number present in more than one
    ''' array is reported as the first kind found. type is written only on a match, and the result
    ''' is 0 when nothing matches.
    ''' </summary>
    Friend Shared Function FindJunctionIndexFromNumber(ByVal number As Integer, ByVal jcts() As EPA_Jct, ByVal resvrs() As EPA_Reservoir, ByVal tanks() As EPA_Tank, ByRef type As EPA_JunctionTypes) As Integer
        Dim i As Integer
        For i = 1 To jcts.Length - 1
            If jcts(i).Number = number Then
                type = EPA_JunctionTypes.Jct
                Return i
            End If
        Next

        For i = 1 To resvrs.Length - 1
            If resvrs(i).Number = number Then
                type = EPA_JunctionTypes.Reservoir
                Return i
            End If
        Next

        For i = 1 To tanks.Length - 1
            If tanks(i).Number = number Then
                type = EPA_JunctionTypes.Tank
                Return i
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the index from 1 upward of the emitter attached to this node number, with 0 meaning
    ''' none.
    ''' </summary>
    Friend Shared Function FindEmitterIndex(ByVal number As Integer, ByVal import As EPA_Info) As Integer
        Dim emitters() As EPA_Emitter = import.GetEmitters
        Dim i As Integer
        For i = 1 To emitters.Length - 1
            If emitters(i).Number = number Then
                Return i
            End If
        Next

        Return 0

    End Function

    ''' <summary>
    ''' Scans every coordinate from index 0, skips Nothing entries, and returns the first with this
    ''' node number, or Nothing.
    ''' </summary>
    Friend Shared Function FindCoord(ByVal JunctionNum As Integer, ByVal import As EPA_Info) As EPA_Coordinate

        Dim i As Integer
        Dim AllCoords() As EPA_Coordinate = import.GetCoords
        For i = 0 To AllCoords.Length - 1
            If AllCoords(i) IsNot Nothing Then
                If AllCoords(i).Number = JunctionNum Then
                    Return AllCoords(i)
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the first curve from index 1 whose CurveID equals the given text exactly, or Nothing
    ''' when none does.
    ''' </summary>
    Friend Function FindCurve_DEAD(ByVal CurveIDToFind As String, ByVal import As EPA_Info) As EPA_Curve
        Dim i As Integer
        Dim Curves() As EPA_Curve = import.GetCurves
        For i = 1 To Curves.Length - 1
            If Curves(i).CurveID = CurveIDToFind Then
                Return Curves(i)
            End If
        Next
    End Function
#End Region

    ''' <summary>
    ''' Returns the value of the first pair whose key matches. It returns 0 with no match, so a
    ''' missing key looks the same as a key stored with 0.
    ''' </summary>
    Public Function FindValueFromKey_DEAD(ByVal list() As KeyValuePair(Of String, Integer), ByVal key As String)
        For Each pair As KeyValuePair(Of String, Integer) In list
            If pair.Key = key Then
                Return pair.Value
            End If
        Next
        Return 0
    End Function

End Class
