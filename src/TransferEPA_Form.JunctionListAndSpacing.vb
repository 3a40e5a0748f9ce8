' Turns the parsed EPANET network held in an EPA_Info into one list of common junctions with
' coordinates, then rescales that layout. FixSpecialJunctionNumbers renumbers valves and pumps
' whose numbers fall below the first free junction number, and records each old-to-new change in a
' corrections dictionary. MakeAllJunctionList reads that dictionary to find vertices still stored
' under a pump's or valve's original id. It adds junctions, emitters, reservoirs, tanks, pumps,
' valves and check-valve pipes as common junctions, and links any pump or valve placed by the code
' into the network with short pipes. CorrectNodeSpacing then scales, vertically flips and shifts
' every common junction and vertex so the shortest short pipe becomes about 32 units long and the
' drawing starts 500 units from the origin.
Imports AFT
Imports DevExpress.Utils.Diagnostics
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSpreadsheet.Model
Imports CodeBase.EPANetFile

Partial Friend Class TransferEPA_Form
    Inherits Form

    ''' <summary>
    ''' Adds common junctions in a fixed order: junctions, reservoirs, tanks, pumps, valves, then
    ''' check-valve pipes. Merging and curve correction run only after all of them exist.
    ''' jctcorrections maps an old number, as a string, to its new number, as filled by
    ''' FixSpecialJunctionNumbers.
    ''' </summary>
    Friend Sub MakeAllJunctionList(ByRef import As EPANetFile.EPA_Info, jctcorrections As Dictionary(Of String, Integer))

        ' Every loop over these arrays starts at index 1, so element 0 is never read.
        Dim jctsEPA() As EPA_Jct = import.GetJcts
        Dim pumpsEPA() As EPA_Pump = import.GetPumps
        Dim resvrsEPA() As EPA_Reservoir = import.GetResvrs
        Dim tanksEPA() As EPA_Tank = import.GetTanks
        Dim valvesEPA() As EPA_Valve = import.GetValves
        Dim emittersEPA() As EPA_Emitter = import.GetEmitters
        Dim pipesEPA() As EPA_Pipe = import.GetPipes

        Dim i As Integer
        Dim jct_coord, start_coord, end_coord As EPA_Coordinate
        Dim emitterindex As Integer

        ' New connecting pipes take consecutive numbers from here. For example, if 120 is free, a
        ' pump between two plain junctions gets pipe 120 into it and pipe 121 out of it.
        Dim pipenum As Integer = import.EPA_GetAvailablePipeNum
        Dim uppipe, downpipe, pipe As EPA_Pipe
        Dim sindex, eindex As Integer

        Dim junctiontype_end As EPA_JunctionTypes
        Dim junctiontype_start As EPA_JunctionTypes

        ' A node with no coordinate is skipped and gets no common junction. The loop index i is
        ' passed as the node's position in its own source array.
        For i = 1 To jctsEPA.Length - 1
            jct_coord = FindCoord(jctsEPA(i).Number, import)
            If jct_coord Is Nothing Then
                Continue For
            End If

            ' A return of 0 is treated as "no emitter". Any other value marks the junction as an
            ' emitter and is passed on as its emitter index.
            emitterindex = FindEmitterIndex(jctsEPA(i).Number, import)
            If emitterindex = 0 Then
                import.AddCommonJct(jctsEPA(i).Name, jctsEPA(i).Number, jct_coord.X, jct_coord.Y, EPA_JunctionTypes.Jct, i, 0, False)
            Else
                import.AddCommonJct(jctsEPA(i).Name, jctsEPA(i).Number, jct_coord.X, jct_coord.Y, EPA_JunctionTypes.Emitter, i, emitterindex, False)
            End If
        Next

        ' Reservoirs and tanks get a fixed name instead of their own, and 0 as the extra index.
        For i = 1 To resvrsEPA.Length - 1
            jct_coord = FindCoord(resvrsEPA(i).Number, import)
            If jct_coord Is Nothing Then
                Continue For
            End If
            import.AddCommonJct("Reservoir", resvrsEPA(i).Number, jct_coord.X, jct_coord.Y, EPA_JunctionTypes.Reservoir, i, 0, False)
        Next

        For i = 1 To tanksEPA.Length - 1
            jct_coord = FindCoord(tanksEPA(i).Number, import)
            If jct_coord Is Nothing Then
                Continue For
            End If
            import.AddCommonJct("Tank", tanksEPA(i).Number, jct_coord.X, jct_coord.Y, EPA_JunctionTypes.Tank, i, 0, False)
        Next

        Dim newpoint As PointF
        Dim pdiameter, proughness, pminorloss As Double

        ' A pump with its own coordinates is placed directly. Otherwise it is placed from its end
        ' nodes and vertices, and wired in with new pipes or redirected bookend pipes.
        For i = 1 To pumpsEPA.Length - 1
            If pumpsEPA(i).PumpCoordinatesSet = True Then
                import.AddCommonJct("Pump", pumpsEPA(i).Number, pumpsEPA(i).XCoord, pumpsEPA(i).YCoord, EPA_JunctionTypes.Pump, i, 0, False)
            Else
                ' Looks up the start node among junctions, reservoirs and tanks. The kind of node
                ' found, given in junctiontype_start, decides which array sindex points into.
                sindex = FindJunctionIndexFromNumber(pumpsEPA(i).StartNode, jctsEPA, resvrsEPA, tanksEPA, junctiontype_start)
                Select Case junctiontype_start
                    Case EPA_JunctionTypes.Jct
                        start_coord = FindCoord(jctsEPA(sindex).Number, import)
                        ' uppipe is the first pipe whose downstream end is the start node. The
                        ' search runs on the pipe list import.GetPipes returns now, not on the
                        ' pipesEPA array taken at entry.
                        uppipe = FindUpPipe(jctsEPA(sindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Reservoir
                        start_coord = FindCoord(resvrsEPA(sindex).Number, import)
                        uppipe = FindUpPipe(resvrsEPA(sindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Tank
                        start_coord = FindCoord(tanksEPA(sindex).Number, import)
                        uppipe = FindUpPipe(tanksEPA(sindex).Number, import.GetPipes)
                End Select

                eindex = FindJunctionIndexFromNumber(pumpsEPA(i).EndNode, jctsEPA, resvrsEPA, tanksEPA, junctiontype_end)
                Select Case junctiontype_end
                    Case EPA_JunctionTypes.Jct
                        end_coord = FindCoord(jctsEPA(eindex).Number, import)
                        downpipe = FindDownPipe(jctsEPA(eindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Reservoir
                        end_coord = FindCoord(resvrsEPA(eindex).Number, import)
                        downpipe = FindDownPipe(resvrsEPA(eindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Tank
                        end_coord = FindCoord(tanksEPA(eindex).Number, import)
                        downpipe = FindDownPipe(tanksEPA(eindex).Number, import.GetPipes)
                End Select

                Dim lastvertexnumber As Integer
                Dim VertID As Integer

                ' Vertices in the file are keyed by the pump's id before renumbering. For example,
                ' pump 5 renumbered to 47 has corrections("5") = 47, so the key "5" is found and
                ' VertID becomes 5.
                If jctcorrections.ContainsValue(pumpsEPA(i).Number) Then     'see if the pump in the original line has a correction
                    If HasAlphaCharacters(GetKeyFromValue(jctcorrections, pumpsEPA(i).Number)) Then  'if so see if it was corrected from Letters in the sheet to a number
                        'we have to use the name as the number is the original position in the sheet
                        VertID = jctcorrections(pumpsEPA(i).Name)
                    Else        'if not, than it was simpl corrected from duplicate pump number or negative to a "fixed" number and we can use the original number for this search
                        VertID = CInt(GetKeyFromValue(jctcorrections, pumpsEPA(i).Number))
                    End If
                Else        'the pump number was unchanged, do a normal search
                    VertID = pumpsEPA(i).Number
                End If
                ' The index of the last vertex stored under VertID, or -1 if there is none. Only
                ' that last vertex affects where the pump is placed.
                lastvertexnumber = GetLastVertexForPump_or_ValveFromID(import, VertID)


                ' Without an end coordinate, or with neither a vertex nor a start coordinate, no
                ' midpoint can be formed, so the pump is left out entirely.
                If end_coord Is Nothing OrElse (lastvertexnumber = -1 AndAlso start_coord Is Nothing) Then
                    Continue For
                End If
                ' With no vertex, the pump sits midway between its end nodes. For example, start
                ' (0,0) and end (100,40) give (50,20).
                If lastvertexnumber = -1 Then
                    'we have a pump with no vertex between start and end
                    newpoint = New PointF((end_coord.X + start_coord.X) / 2, (end_coord.Y + start_coord.Y) / 2)
                Else
                    ' With vertices, the pump sits midway between the last vertex and the end
                    ' node. For example, last vertex (80,40) and end (100,40) give (90,40).
                    newpoint = New PointF((import.GetVertices(lastvertexnumber).X + end_coord.X) / 2, (import.GetVertices(lastvertexnumber).Y + end_coord.Y) / 2)
                End If

                import.AddCommonJct("Pump", pumpsEPA(i).Number, newpoint.X, newpoint.Y, EPA_JunctionTypes.Pump, i, 0, False)
                ' Hydraulic properties come from the pipe entering the start node, or else from
                ' the pipe FindDownPipe returned at the end node. Only if both are Nothing are the
                ' fixed defaults below used.
                If uppipe IsNot Nothing Then pipe = uppipe Else pipe = downpipe
                If pipe IsNot Nothing Then
                    pdiameter = pipe.Diameter
                    proughness = pipe.Roughness
                    pminorloss = pipe.MinorLoss
                Else
                    pdiameter = 2.067
                    proughness = 0.0018
                    pminorloss = 0
                End If

                Select Case junctiontype_start
                    Case EPA_JunctionTypes.Jct
                        ' A start junction named as an upstream pump bookend gets no new pipe.
                        ' Instead, the pipe already ending at it is re-pointed to end at the pump.
                        ' This needs uppipe to be non-Nothing, or the assignment throws
                        ' NullReferenceException.
                        If jctsEPA(sindex).Name = "Pump Bookend (upstream)" Then
                            uppipe.DownstreamNumber = pumpsEPA(i).Number
                            uppipe.isDownstreamFormerLink = True
                        Else
                            ' The new pipe has length 1 and status OPEN. The two flags are False,
                            ' True on pipes into the pump and True, False on pipes out of it.
                            import.AddPipe(pipenum, jctsEPA(sindex).Number, pumpsEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                            ' UpdateVertices must run before pipenum is incremented, so the
                            ' vertices stored under the pump's old id are tied to the pipe just
                            ' added.
                            import.UpdateVertices(VertID, pipenum)
                            pipenum += 1
                        End If
                    Case EPA_JunctionTypes.Reservoir
                        ' Reservoir and tank starts never act as bookends, so they always get a
                        ' new connecting pipe.
                        import.AddPipe(pipenum, resvrsEPA(sindex).Number, pumpsEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                        import.UpdateVertices(VertID, pipenum)
                        pipenum += 1
                    Case EPA_JunctionTypes.Tank
                        import.AddPipe(pipenum, tanksEPA(sindex).Number, pumpsEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                        import.UpdateVertices(VertID, pipenum)
                        pipenum += 1
                End Select

                ' The downstream side mirrors the upstream one. A downstream bookend's existing
                ' pipe is re-pointed to start at the pump, and any other end node gets a new pipe
                ' from the pump.
                Select Case junctiontype_end
                    Case EPA_JunctionTypes.Jct
                        If jctsEPA(eindex).Name = "Pump Bookend (downstream)" Then
                            downpipe.UpstreamNumber = pumpsEPA(i).Number
                            downpipe.isUpstreamFormerLink = True
                        Else
                            import.AddPipe(pipenum, pumpsEPA(i).Number, jctsEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                            ' Receives the same VertID as the upstream pipe, with the later pipe
                            ' number.
                            import.UpdateVertices(VertID, pipenum)
                            pipenum += 1
                        End If
                    Case EPA_JunctionTypes.Reservoir
                        import.AddPipe(pipenum, pumpsEPA(i).Number, resvrsEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                        import.UpdateVertices(VertID, pipenum)
                        pipenum += 1
                    Case EPA_JunctionTypes.Tank
                        import.AddPipe(pipenum, pumpsEPA(i).Number, tanksEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                        import.UpdateVertices(VertID, pipenum)
                        pipenum += 1
                End Select
            End If
        Next

        ' Valves follow the pump procedure. The differences are that a valve is not skipped when
        ' its coordinates are missing, and that no VertID is kept.
        For i = 1 To valvesEPA.Length - 1
            If valvesEPA(i).ValveCoordinatesSet Then
                import.AddCommonJct("Valve", valvesEPA(i).Number, valvesEPA(i).XCoord, valvesEPA(i).YCoord, EPA_JunctionTypes.Valve, i, 0, False)
            Else
                sindex = FindJunctionIndexFromNumber(valvesEPA(i).StartNode, jctsEPA, resvrsEPA, tanksEPA, junctiontype_start)
                Select Case junctiontype_start
                    Case EPA_JunctionTypes.Jct
                        start_coord = FindCoord(jctsEPA(sindex).Number, import)
                        uppipe = FindUpPipe(jctsEPA(sindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Reservoir
                        start_coord = FindCoord(resvrsEPA(sindex).Number, import)
                        uppipe = FindUpPipe(resvrsEPA(sindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Tank
                        start_coord = FindCoord(tanksEPA(sindex).Number, import)
                        uppipe = FindUpPipe(tanksEPA(sindex).Number, import.GetPipes)
                End Select

                eindex = FindJunctionIndexFromNumber(valvesEPA(i).EndNode, jctsEPA, resvrsEPA, tanksEPA, junctiontype_end)
                Select Case junctiontype_end
                    Case EPA_JunctionTypes.Jct
                        end_coord = FindCoord(jctsEPA(eindex).Number, import)
                        downpipe = FindDownPipe(jctsEPA(eindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Reservoir
                        end_coord = FindCoord(resvrsEPA(eindex).Number, import)
                        downpipe = FindDownPipe(resvrsEPA(eindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Tank
                        end_coord = FindCoord(tanksEPA(eindex).Number, import)
                        downpipe = FindDownPipe(tanksEPA(eindex).Number, import.GetPipes)
                End Select

                Dim lastvertexnumber As Integer

                ' Chooses the id for the vertex search the same way as for pumps: by name when the
                ' old key contains letters, by the old number otherwise, and by the current number
                ' when the valve was never renumbered.
                If jctcorrections.ContainsValue(valvesEPA(i).Number) Then     'see if the valve in the original line has a correction
                    If HasAlphaCharacters(GetKeyFromValue(jctcorrections, valvesEPA(i).Number)) Then  'if so see if it was corrected from Letters in the sheet to a number
                        'we have to use the name as the number is the original position in the sheet
                        lastvertexnumber = GetLastVertexForPump_or_ValveFromID(import, jctcorrections(valvesEPA(i).Name))
                    Else        'if not, than it was simpl corrected from duplicate valve number or negative to a "fixed" number and we can use the original number for this search
                        ' The string key returned by GetKeyFromValue is converted implicitly to
                        ' the Integer ID parameter.
                        lastvertexnumber = GetLastVertexForPump_or_ValveFromID(import, GetKeyFromValue(jctcorrections, valvesEPA(i).Number))
                    End If
                Else        'the valve number was unchanged, do a normal search
                    lastvertexnumber = GetLastVertexForPump_or_ValveFromID(import, valvesEPA(i).Number)
                End If


                ' Uses the same midpoint rule as for pumps: the midpoint of the end nodes when
                ' there are no vertices, otherwise the midpoint of the last vertex and the end
                ' node.
                If lastvertexnumber = -1 Then
                    newpoint = New PointF((end_coord.X + start_coord.X) / 2, (end_coord.Y + start_coord.Y) / 2)
                Else
                    newpoint = New PointF((import.GetVertices(lastvertexnumber).X + end_coord.X) / 2, (import.GetVertices(lastvertexnumber).Y + end_coord.Y) / 2)
                End If


                import.AddCommonJct("Valve", valvesEPA(i).Number, newpoint.X, newpoint.Y, EPA_JunctionTypes.Valve, i, 0, False)
                If uppipe IsNot Nothing Then pipe = uppipe Else pipe = downpipe
                If pipe IsNot Nothing Then
                    pdiameter = pipe.Diameter
                    proughness = pipe.Roughness
                    pminorloss = pipe.MinorLoss
                Else
                    pdiameter = 2.067
                    proughness = 0.0018
                    pminorloss = 0
                End If

                Select Case junctiontype_start
                    Case EPA_JunctionTypes.Jct
                        ' The bookend names tested for valves differ from the pump ones. A pump
                        ' bookend next to a valve therefore gets a new pipe rather than a
                        ' redirect.
                        If jctsEPA(sindex).Name = "Valve Bookend (upstream)" Then
                            uppipe.DownstreamNumber = valvesEPA(i).Number
                            uppipe.isDownstreamFormerLink = True
                        Else
                            import.AddPipe(pipenum, jctsEPA(sindex).Number, valvesEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                            ' Here UpdateVertices receives the valve's current number, not the
                            ' pre-correction id that the pump branch keeps in VertID.
                            import.UpdateVertices(valvesEPA(i).Number, pipenum)
                            pipenum += 1
                        End If
                    Case EPA_JunctionTypes.Reservoir
                        import.AddPipe(pipenum, resvrsEPA(sindex).Number, valvesEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                        import.UpdateVertices(valvesEPA(i).Number, pipenum)
                        pipenum += 1
                    Case EPA_JunctionTypes.Tank
                        import.AddPipe(pipenum, tanksEPA(sindex).Number, valvesEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                        import.UpdateVertices(valvesEPA(i).Number, pipenum)
                        pipenum += 1
                End Select

                Select Case junctiontype_end
                    Case EPA_JunctionTypes.Jct
                        If jctsEPA(eindex).Name = "Valve Bookend (downstream)" Then
                            downpipe.UpstreamNumber = valvesEPA(i).Number
                            downpipe.isUpstreamFormerLink = True
                        Else
                            import.AddPipe(pipenum, valvesEPA(i).Number, jctsEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                            import.UpdateVertices(valvesEPA(i).Number, pipenum)
                            pipenum += 1
                        End If
                    Case EPA_JunctionTypes.Reservoir
                        import.AddPipe(pipenum, valvesEPA(i).Number, resvrsEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                        import.UpdateVertices(valvesEPA(i).Number, pipenum)
                        pipenum += 1
                    Case EPA_JunctionTypes.Tank
                        import.AddPipe(pipenum, valvesEPA(i).Number, tanksEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                        import.UpdateVertices(valvesEPA(i).Number, pipenum)
                        pipenum += 1
                End Select
            End If
        Next

        ' Each check-valve pipe becomes a valve common junction that reuses the pipe's own number.
        ' Its position index is the pipe's index, and its last flag is True.
        For i = 1 To pipesEPA.Length - 1         'pipes with a check valve (CV) are turned into valves
            If pipesEPA(i).Status = EPA_PipeStatus.CV Then
                ' The endpoints come from the pipe's upstream and downstream node numbers, not
                ' from a pump's or valve's StartNode and EndNode.
                sindex = FindJunctionIndexFromNumber(pipesEPA(i).UpstreamNumber, jctsEPA, resvrsEPA, tanksEPA, junctiontype_start)
                Select Case junctiontype_start
                    Case EPA_JunctionTypes.Jct
                        start_coord = FindCoord(jctsEPA(sindex).Number, import)
                        uppipe = FindUpPipe(jctsEPA(sindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Reservoir
                        start_coord = FindCoord(resvrsEPA(sindex).Number, import)
                        uppipe = FindUpPipe(resvrsEPA(sindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Tank
                        start_coord = FindCoord(tanksEPA(sindex).Number, import)
                        uppipe = FindUpPipe(tanksEPA(sindex).Number, import.GetPipes)
                End Select


                eindex = FindJunctionIndexFromNumber(pipesEPA(i).DownstreamNumber, jctsEPA, resvrsEPA, tanksEPA, junctiontype_end)
                Select Case junctiontype_end
                    Case EPA_JunctionTypes.Jct
                        end_coord = FindCoord(jctsEPA(eindex).Number, import)
                        downpipe = FindDownPipe(jctsEPA(eindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Reservoir
                        end_coord = FindCoord(resvrsEPA(eindex).Number, import)
                        downpipe = FindDownPipe(resvrsEPA(eindex).Number, import.GetPipes)
                    Case EPA_JunctionTypes.Tank
                        end_coord = FindCoord(tanksEPA(eindex).Number, import)
                        downpipe = FindDownPipe(tanksEPA(eindex).Number, import.GetPipes)
                End Select


                ' Always placed at the midpoint of the two end nodes. Vertices and corrections are
                ' not consulted, and no UpdateVertices call follows the pipes added below.
                newpoint = New PointF((end_coord.X + start_coord.X) / 2, (end_coord.Y + start_coord.Y) / 2)
                import.AddCommonJct("Valve", pipesEPA(i).Number, newpoint.X, newpoint.Y, EPA_JunctionTypes.Valve, i, 0, True)
                If uppipe IsNot Nothing Then pipe = uppipe Else pipe = downpipe
                If pipe IsNot Nothing Then
                    pdiameter = pipe.Diameter
                    proughness = pipe.Roughness
                    pminorloss = pipe.MinorLoss
                Else
                    pdiameter = 2.067
                    proughness = 0.0018
                    pminorloss = 0
                End If

                Select Case junctiontype_start
                    Case EPA_JunctionTypes.Jct
                        ' Tests the valve bookend names, so a check valve joins an existing valve
                        ' bookend pipe the same way a valve does.
                        If jctsEPA(sindex).Name = "Valve Bookend (upstream)" Then
                            uppipe.DownstreamNumber = pipesEPA(i).Number
                            uppipe.isDownstreamFormerLink = True
                        Else
                            import.AddPipe(pipenum, jctsEPA(sindex).Number, pipesEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                            pipenum += 1
                        End If
                    Case EPA_JunctionTypes.Reservoir
                        import.AddPipe(pipenum, resvrsEPA(sindex).Number, pipesEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                        pipenum += 1
                    Case EPA_JunctionTypes.Tank
                        import.AddPipe(pipenum, tanksEPA(sindex).Number, pipesEPA(i).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, False, True, "", "", "", "")
                        pipenum += 1
                End Select

                Select Case junctiontype_end
                    Case EPA_JunctionTypes.Jct
                        If jctsEPA(eindex).Name = "Valve Bookend (downstream)" Then
                            downpipe.UpstreamNumber = pipesEPA(i).Number
                            downpipe.isUpstreamFormerLink = True
                        Else
                            import.AddPipe(pipenum, pipesEPA(i).Number, jctsEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                            pipenum += 1
                        End If
                    Case EPA_JunctionTypes.Reservoir
                        import.AddPipe(pipenum, pipesEPA(i).Number, resvrsEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                        pipenum += 1
                    Case EPA_JunctionTypes.Tank
                        import.AddPipe(pipenum, pipesEPA(i).Number, tanksEPA(eindex).Number, 1, pdiameter, proughness, pminorloss, EPA_PipeStatus.OPEN, True, False, "", "", "", "")
                        pipenum += 1
                End Select
            End If
        Next

        ' These run only after every kind of common junction above has been added, so they see the
        ' full list.
        import.CombineOverlaidJcts()

        import.CorrectSinglePointCurves()

    End Sub

    ''' <summary>
    ''' Scans every vertex from index 1 and keeps overwriting vindex, so it returns the highest
    ''' matching index. For example, matches at 3, 4 and 7 give 7. It returns -1 when nothing
    ''' matches.
    ''' </summary>
    Private Function GetLastVertexForPump_or_ValveFromID(ByRef import As EPANetFile.EPA_Info, ID As Integer) As Integer

        Dim verts() As EPA_Vertex = import.GetVertices
        Dim i As Integer
        Dim vindex As Integer = -1


        For i = 1 To verts.Length - 1
            If verts(i).Number = ID Then vindex = i
        Next

        Return vindex

    End Function

    ''' <summary>
    ''' Uses the same scan as GetLastVertexForPump_or_ValveFromID, but stops at the first match and
    ''' only reports whether one exists.
    ''' </summary>
    Private Function VertExistsForPump_or_Valve(ByRef import As EPANetFile.EPA_Info, ID As Integer) As Boolean
        Dim verts() As EPA_Vertex = import.GetVertices
        Dim i As Integer
        For i = 1 To verts.Length - 1
            If verts(i).Number = ID Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' A reverse lookup done by linear search. When several keys share the value, whichever key the
    ''' enumeration reaches first is returned.
    ''' </summary>
    Public Function GetKeyFromValue(corrections As Dictionary(Of String, Integer), value As Integer) As String
        ' Iterate through the dictionary to find the key for the given value
        For Each key As String In corrections.Keys
            If corrections(key) = value Then
                Return key
            End If
        Next

        ' If the value is not found, Nothing is returned
        Return Nothing
    End Function


    ''' <summary>
    ''' Valves, then pumps, numbered below the first free junction number get new numbers counting
    ''' up from it, skipping numbers another valve or pump already holds. For example, if the
    ''' highest junction is 40, a reservoir is 45 and a tank is 12, then avj is 46; valve 3 becomes
    ''' 46 and pump 5 becomes 47, while valve 50 is kept. Each change is recorded in corrections as
    ''' old number (as a string key) to new number.
    ''' </summary>
    Friend Sub FixSpecialJunctionNumbers(jcts() As EPA_Jct, resvrs() As EPA_Reservoir, tanks() As EPA_Tank, valves() As EPA_Valve, pumps() As EPA_Pump, ByRef corrections As Dictionary(Of String, Integer), ByRef import As EPANetFile.EPA_Info)

        Dim i As Integer
        Dim avj As Integer = 0        '"Avaliable" Junction One greater than the maximum, rightful junction number now (may be bad), Resvrs and Tank numbers may be less

        ' Bookend junctions are left out of the maximum, so their numbers do not raise the first
        ' free number.
        For i = 1 To jcts.Length - 1             'Seek maximum junction number, ignoring the pump and valve bookends
            If jcts(i).Number > avj Then
                ' Uses And, not AndAlso, so all four name comparisons are evaluated. The result is
                ' the same, because each is a plain comparison.
                If jcts(i).Name <> "Pump Bookend (upstream)" And
                    jcts(i).Name <> "Pump Bookend (downstream)" And
                    jcts(i).Name <> "Valve Bookend (upstream)" And
                    jcts(i).Name <> "Valve Bookend (downstream)" Then
                    avj = jcts(i).Number
                End If
            End If
        Next

        ' Reservoir and tank numbers can only raise avj, never lower it.
        For i = 1 To resvrs.Length - 1
            If resvrs(i).Number > avj Then avj = resvrs(i).Number       'Find the highest reservoir number
        Next

        For i = 1 To tanks.Length - 1
            If tanks(i).Number > avj Then avj = tanks(i).Number
        Next

        ' avj is now one above the highest number held by a plain junction, reservoir or tank.
        ' With no such nodes it is 1.
        avj += 1
        'at this point avj is the first available 'junction' number

        For i = 1 To valves.Length - 1                              'We search second for Valves below the available junction number and change those numbers
            ' Only valves numbered below avj are renumbered. Because avj grows with each
            ' assignment, a valve at or above the starting avj can still fall below it later and
            ' be moved.
            If valves(i).Number < avj Then
                ' IsSpecialNumberTaken is called until it returns False, so avj advances past
                ' numbers it reports as held by the valves or pumps.
                Do While EPANetFile.IsSpecialNumberTaken(avj, valves, pumps)
                    avj += 1
                Loop
                ' The Integer old number becomes a string key. Dictionary.Add throws
                ' ArgumentException if that key is already present, for example when a valve and a
                ' pump both start as 3.
                corrections.Add(valves(i).Number, avj)            'Add correction to corrections before converting number, store old num in Correction Key value new number in value
                valves(i).Number = avj
                avj += 1
            End If
        Next


        ' Pumps run after valves, against the raised avj, so their new numbers follow the valves'
        ' new numbers.
        For i = 1 To pumps.Length - 1                               'Third we check for pumps below the available junction number and change those numbers
            If pumps(i).Number < avj Then
                Do While EPANetFile.IsSpecialNumberTaken(avj, valves, pumps)
                    avj += 1
                Loop
                corrections.Add(pumps(i).Number, avj)
                pumps(i).Number = avj
                avj += 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Collects messages in Errortext, each ending with a carriage return and line feed, instead of
    ''' showing them at once.
    ''' </summary>
    Public Sub ShowMsg(txt As String)
        Errortext += txt + vbCrLf
    End Sub

    ''' <summary>
    ''' Works in three passes. The first finds the shortest short pipe and sets ScalingFactor. The
    ''' second flips Y and scales every common junction and vertex. The third shifts everything so
    ''' the smallest X and Y sit at the padding.
    ''' </summary>
    Friend Sub CorrectNodeSpacing(import As EPANetFile.EPA_Info)
        Dim i As Integer
        Dim pipesEPA() As EPA_Pipe = import.GetPipes
        Dim start_jct, end_jct As EPA_CommonJct
        Dim dx, dy As Double

        ' Both minimums start at the 32 target. A value below 32 after the scan means some pipe is
        ' shorter along that axis.
        Dim pipelenxmin As Double = 32          'initializes x and y screen distances for pipes 
        Dim pipelenymin As Double = 32          ''initial size of this value 32 ft make it easier to change by compare and set
        Dim maxx As Double = Double.MinValue
        Dim minx As Double = Double.MaxValue
        Dim maxy As Double = Double.MinValue
        Dim miny As Double = Double.MaxValue
        ' After the final shift, the smallest X and Y read from the arrays land at 500.
        Dim xpad As Double = 500
        Dim ypad As Double = 500
        Dim flipvertically As Boolean = True
        Dim newy As Double

        ' For each common junction, only the first pipe leaving it is measured. Junctions with no
        ' outgoing pipe add nothing to the length scan.
        For Each cjct As EPA_CommonJct In import.GetCommonJcts
            If cjct IsNot Nothing Then
                start_jct = Nothing
                end_jct = Nothing

                ' Unlike the other loops, this one starts at index 0 and skips Nothing entries.
                For i = 0 To pipesEPA.Length - 1
                    If pipesEPA(i) IsNot Nothing Then
                        If pipesEPA(i).UpstreamNumber = cjct.Number Then
                            start_jct = FindCommonJunctionFromNumber(pipesEPA(i).UpstreamNumber, import.GetCommonJcts)
                            end_jct = FindCommonJunctionFromNumber(pipesEPA(i).DownstreamNumber, import.GetCommonJcts)
                            Exit For
                        End If
                    End If
                Next i
                If start_jct IsNot Nothing Then
                    maxy = Math.Max(maxy, start_jct.Y)
                    miny = Math.Min(miny, start_jct.Y)
                End If
                If end_jct IsNot Nothing Then
                    maxy = Math.Max(maxy, end_jct.Y)
                    miny = Math.Min(miny, end_jct.Y)
                End If

                ' Both ends must have been found as common junctions. Otherwise the pipe is
                ' ignored for scaling, although any end that was found already updated maxy and
                ' miny.
                If start_jct IsNot Nothing And end_jct IsNot Nothing Then
                    dx = Math.Abs(end_jct.X - start_jct.X)
                    dy = Math.Abs(end_jct.Y - start_jct.Y)


                    ' Only pipes shorter than 32 on both axes count toward the minimum.
                    If dx < 32 And dy < 32 Then
                        ' A nonzero gap under 0.0001 on either axis is only printed to the debug
                        ' output and left out. This keeps near-coincident nodes from producing a
                        ' huge scaling factor.
                        If (dx > 0 And dx < 0.0001) Or ((dy > 0 And dy < 0.0001)) Then
                            Debug.Print(dx.ToString & " " & dy.ToString)
                        Else
                            ' Each pipe counts toward its dominant axis only. For example, dx 10
                            ' and dy 4 update the X minimum with 10, while dx 0 and dy 6 update
                            ' the Y minimum with 6.
                            If dx > dy And dx > 0 Then
                                pipelenxmin = Math.Min(dx, pipelenxmin)
                            Else
                                If dy > 0 Then
                                    pipelenymin = Math.Min(dy, pipelenymin)
                                End If
                            End If
                        End If
                    End If
                End If

            End If
        Next
        ' The factor stretches the shortest qualifying pipe to 32. For example, an X minimum of 8
        ' against a Y minimum of 32 gives a factor of 4, and a Y minimum of 16 alone gives 2.
        If pipelenxmin >= 32 And pipelenymin >= 32 Then
            import.ScalingFactor = 1
        ElseIf pipelenxmin > 0 And pipelenxmin < pipelenymin Then
            import.ScalingFactor = 32 / pipelenxmin
        ElseIf pipelenymin > 0 Then
            import.ScalingFactor = 32 / pipelenymin
        Else
            import.ScalingFactor = 1
        End If


        Dim verts() As EPA_Vertex
        verts = import.GetVertices

        ' Vertices extend the Y range, so the flip below keeps vertices and junctions in line.
        For i = 1 To verts.Length - 1
            maxy = Math.Max(maxy, verts(i).Y)
            miny = Math.Min(miny, verts(i).Y)
        Next

        Dim commonjcts() As EPA_CommonJct
        commonjcts = import.GetCommonJcts

        ' Flips each Y about maxy + ypad, then multiplies X and Y by ScalingFactor. For example,
        ' maxy 1000 and Y 200 give newy 1300, which becomes 2600 at a factor of 2.
        For i = 1 To commonjcts.Length - 1
            If flipvertically Then
                newy = maxy + ypad - commonjcts(i).Y
                import.SetCommonCoords(i, commonjcts(i).X * import.ScalingFactor, newy * import.ScalingFactor)
            Else
                import.SetCommonCoords(i, commonjcts(i).X * import.ScalingFactor, commonjcts(i).Y * import.ScalingFactor)
            End If
        Next

        ' Vertices get the same flip and scale as common junctions, so pipe bends stay aligned
        ' with their end nodes.
        For i = 1 To verts.Length - 1
            If flipvertically Then
                newy = maxy + ypad - verts(i).Y
                import.SetVertex(i, verts(i).X * import.ScalingFactor, newy * import.ScalingFactor)
            Else
                import.SetVertex(i, verts(i).X * import.ScalingFactor, verts(i).Y * import.ScalingFactor)
            End If

        Next


        ' The minimums are reset and read again from the commonjcts and verts arrays taken before
        ' SetCommonCoords and SetVertex were called.
        minx = Double.MaxValue
        miny = Double.MaxValue
        Dim dyn As Double = 0
        Dim dxn As Double = 0

        For i = 1 To commonjcts.Length - 1
            minx = Math.Min(minx, commonjcts(i).X)
            miny = Math.Min(miny, commonjcts(i).Y)
        Next

        For i = 1 To verts.Length - 1
            minx = Math.Min(minx, verts(i).X)
            miny = Math.Min(miny, verts(i).Y)
        Next

        ' A single offset is applied to every point. For example, a smallest X of 120 gives dxn
        ' 380, moving that point to 500.
        dxn = xpad - minx
        dyn = ypad - miny

        For i = 1 To commonjcts.Length - 1
            import.SetCommonCoords(i, commonjcts(i).X + dxn, commonjcts(i).Y + dyn)
        Next

        For i = 1 To verts.Length - 1
            import.SetVertex(i, verts(i).X + dxn, verts(i).Y + dyn)
        Next


    End Sub

    ''' <summary>
    ''' Returns the first pipe from index 1 whose downstream end is the given node, which is the
    ''' pipe flowing into it. If no pipe matches, the uninitialised variable returns Nothing.
    ''' </summary>
    Friend Function FindUpPipe(number As Integer, pipes() As EPA_Pipe) As EPA_Pipe

        Dim pipe As EPA_Pipe
        Dim i As Integer

        For i = 1 To pipes.Length - 1
            If pipes(i).DownstreamNumber = number Then
                pipe = pipes(i)
                Exit For
            End If
        Next
        Return pipe
    End Function


End Class
