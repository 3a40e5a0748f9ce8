Partial Friend Class EPANetFile

    Partial Friend Class EPA_Info


        ''' <summary>
        ''' file is a file number opened with FileOpen. Print adds no line break, so each line
        ''' supplies its own vbCrLf. timeInfo and options must be set, while Nothing entries in the
        ''' section arrays are skipped. CStr formats numbers with the current culture, and
        ''' CDecimalWrite turns its decimal mark into ".", so 1.5 is written as "1.5" under any culture.
        ''' </summary>
        Public Sub PrintExportFile(ByVal file As Integer)
            Dim i As Integer
            Print(file, "[TITLE]" + vbCrLf)
            Print(file, vbCrLf)

            'Print junction info
            Print(file, "[JUNCTIONS]" + vbCrLf)
            Print(file, ";ID" + Chr(9) + "Elev" + Chr(9) + "Demand" + Chr(9) + "Pattern" + vbCrLf)
            For Each j In jcts
                If Not j Is Nothing Then
                    ' The second tab leaves Pattern empty. Text after ";" is a comment in this
                    ' format, so the name is carried along but not read as data.
                    Print(file, " " + CStr(j.Number) + Chr(9) + CDecimalWrite(CStr(j.Elevation)) + Chr(9) + CDecimalWrite(CStr(j.BaseDemand)) + Chr(9) + Chr(9) + ";" + j.Name + vbCrLf)
                End If
            Next j

            Print(file, vbCrLf)
            'Print reservoirs info
            Print(file, "[RESERVOIRS]" + vbCrLf)
            Print(file, ";Needs verification on head property" & vbCrLf)
            Print(file, ";ID" + Chr(9) + "Head" + Chr(9) + "Pattern" + vbCrLf)
            For Each res In reservoirs
                If Not res Is Nothing Then
                    Print(file, " " + CStr(res.Number) + Chr(9) + CDecimalWrite(CStr(res.Head)) + Chr(9) + ";" + vbCrLf)
                End If
            Next res

            Print(file, vbCrLf)
            'Print Tanks info
            Print(file, "[TANKS]" + vbCrLf)
            Print(file, ";ID" + Chr(9) + "Elev." + Chr(9) + "InitLvl" + Chr(9) + "MinLvl" + Chr(9) + "MaxLvl" + Chr(9) + "Diam" + Chr(9) + "MinVol" + Chr(9) + "VolCurve" + Chr(9) + vbCrLf)
            For Each tank In tanks
                If Not tank Is Nothing Then
                    ' MinVol is always written as 0. Without a CurveID, the back-to-back tabs
                    ' leave the VolCurve column empty. Diameter is rounded to two places, e.g.
                    ' 12.3456 becomes 12.35.
                    If tank.CurveID.Length = 0 Then
                        Print(file, " " + CStr(tank.Number) + Chr(9) + CDecimalWrite(CStr(tank.BottomElevation)) + Chr(9) + CDecimalWrite(CStr(tank.InitWaterLvl)) + Chr(9) + CDecimalWrite(CStr(tank.MinWaterLvl)) + Chr(9) + CDecimalWrite(CStr(tank.MaxWaterLvl)) + Chr(9) + CDecimalWrite(CStr(System.Math.Round(tank.Diameter, 2))) + Chr(9) + CStr(0) + Chr(9) + Chr(9) + ";" + vbCrLf)
                    Else
                        Print(file, " " + CStr(tank.Number) + Chr(9) + CDecimalWrite(CStr(tank.BottomElevation)) + Chr(9) + CDecimalWrite(CStr(tank.InitWaterLvl)) + Chr(9) + CDecimalWrite(CStr(tank.MinWaterLvl)) + Chr(9) + CDecimalWrite(CStr(tank.MaxWaterLvl)) + Chr(9) + CDecimalWrite(CStr(System.Math.Round(tank.Diameter, 2))) + Chr(9) + CStr(0) + Chr(9) + tank.CurveID + Chr(9) + ";" + vbCrLf)
                    End If
                End If
            Next tank
            Print(file, vbCrLf)
            'Prints Pipe info (includes valves, CV's, pumps)
            Print(file, "[PIPES]" + vbCrLf)
            Print(file, ";ID" + Chr(9) + "Node1" + Chr(9) + "Node2" + Chr(9) + "Length" + Chr(9) + "Diameter" + Chr(9) + "Roughness" + Chr(9) + "MinorLoss" + Chr(9) + "Status" + vbCrLf)
            For Each p In pipes
                If Not p Is Nothing Then
                    ' Minor loss is always written as 0, not p.MinorLoss. Status writes the enum
                    ' name, e.g. OPEN. Diameter and roughness are rounded to five places.
                    Print(file, " " + CStr(p.Number) + Chr(9) + CStr(p.UpstreamNumber) + Chr(9) + CStr(p.DownstreamNumber) + Chr(9) + CDecimalWrite(CStr(p.Length)) + Chr(9) + CDecimalWrite(CStr(System.Math.Round(p.Diameter, 5))) + "        " + Chr(9) + CDecimalWrite(CStr(System.Math.Round(p.Roughness, 5))) + " " + Chr(9) + "0       " + Chr(9) + p.Status.ToString + Chr(9) + ";" + vbCrLf)
                End If
            Next p

            Print(file, vbCrLf)
            'Print[PUMPS] info
            Print(file, "[PUMPS]" + vbCrLf)
            Print(file, ";ID" + Chr(9) + "Node1" + Chr(9) + "Node2" + Chr(9) + "Pump Curve" + vbCrLf)
            For Each p In pumps
                If Not p Is Nothing Then
                    ' The HEAD keyword ties the pump to its curve. Without a CurveID the line
                    ' carries no pump parameters.
                    If p.CurveID.Length > 0 Then
                        Print(file, " " + CStr(p.Number) + Chr(9) + CStr(p.StartNode) + Chr(9) + CStr(p.EndNode) + Chr(9) + "HEAD " + p.CurveID + Chr(9) + ";" + vbCrLf)
                    Else
                        Print(file, " " + CStr(p.Number) + Chr(9) + CStr(p.StartNode) + Chr(9) + CStr(p.EndNode) + Chr(9) + ";" + vbCrLf)
                    End If
                End If
            Next p

            Print(file, vbCrLf)
            'Print[VALVES] info
            Print(file, "[VALVES]" + vbCrLf)
            Print(file, ";ID" + Chr(9) + "Node1" + Chr(9) + "Node2" + Chr(9) + "Diameter" + Chr(9) + "Valve Type" + Chr(9) + "Valve Setting" + vbCrLf)
            For Each v In valves
                If Not v Is Nothing Then
                    Print(file, " " + CStr(v.Number) + Chr(9) + CStr(v.StartNode) + Chr(9) + CStr(v.EndNode) + Chr(9) + CDecimalWrite(CStr(v.Diameter)) + Chr(9) + v.ValveType.ToString + Chr(9) + CDecimalWrite(CStr(v.ValveSetting)) + Chr(9) + ";" + vbCrLf)
                End If
            Next v

            Print(file, vbCrLf)
            'Print[CURVES] info
            Print(file, "[CURVES]" + vbCrLf)
            For Each c In curves
                If Not c Is Nothing Then
                    Print(file, ";ID " & c.XType & "  " & c.YType & vbCrLf)
                    If c.Type.Length > 0 Then
                        Print(file, ";:" + c.Type + ":" + vbCrLf)
                    End If
                    For i = 0 To c.XValues.Length - 1
                        ' Points whose X is not above GetSpecialOutputFlags(0, True) are skipped.
                        ' When only Y is at or below that value, X is written alone.
                        If c.XValues(i) > GetSpecialOutputFlags(0, True) Then
                            If c.YValues(i) > GetSpecialOutputFlags(0, True) Then
                                Print(file, c.CurveID + Chr(9) + CDecimalWrite(CStr(c.XValues(i))) + Chr(9) + CDecimalWrite(CStr(c.YValues(i))) + vbCrLf)
                            Else
                                Print(file, c.CurveID + Chr(9) + CDecimalWrite(CStr(c.XValues(i))) + vbCrLf)
                            End If
                        End If
                    Next
                End If
            Next c

            Print(file, vbCrLf)
            'Print[EMITTER] info
            Print(file, "[EMITTERS]" + vbCrLf)
            Print(file, ";ID" + Chr(9) + "Flow Coefficient" + vbCrLf)
            For Each e In emitters
                If Not e Is Nothing Then
                    Print(file, " " + CStr(e.Number) + Chr(9) + CDecimalWrite(CStr(e.FlowCoefficient)) + Chr(9) + ";" + vbCrLf)
                End If
            Next e

            Print(file, vbCrLf)
            'Print[TIMES] info
            Print(file, "[TIMES]" + vbCrLf)
            Print(file, "Duration           " & Chr(9) & timeInfo.Duration & vbCrLf)
            Print(file, "Hydraulic Timestep " & Chr(9) & timeInfo.HydroStep & vbCrLf)
            Print(file, "Quality Timestep   " & Chr(9) & timeInfo.QualStep & vbCrLf)
            Print(file, "Pattern Timestep   " & Chr(9) & timeInfo.PattStep & vbCrLf)
            Print(file, "Report Timestep    " & Chr(9) & timeInfo.ReportStep & vbCrLf)
            Print(file, "Report Start       " & Chr(9) & timeInfo.ReportStart & vbCrLf)
            Print(file, "Start ClockTime    " & Chr(9) & timeInfo.ClockStart & vbCrLf)
            Print(file, "Statistic          " & Chr(9) & timeInfo.Statistic & vbCrLf)


            Print(file, vbCrLf)
            Print(file, vbCrLf)
            'Print[OPTIONS] info
            Print(file, "[OPTIONS]" + vbCrLf)
            Print(file, "Units            " & Chr(9) & options.Units & vbCrLf)
            Print(file, "Headloss         " & Chr(9) & options.HeadLossModel & vbCrLf)
            Print(file, "Specific Gravity " & Chr(9) & CDecimalWrite(CStr(options.SysSpecGrav)) & vbCrLf)
            Print(file, "Viscosity        " & Chr(9) & CDecimalWrite(CStr(options.SysViscosity)) & vbCrLf)
            Print(file, "Trials           " & Chr(9) & CStr(options.Trials) & vbCrLf)
            Print(file, "Accuracy         " & Chr(9) & CDecimalWrite(CStr(options.Accuracy)) & vbCrLf)
            Print(file, "CHECKFREQ        " & Chr(9) & CStr(options.CheckFrequency) & vbCrLf)
            Print(file, "MAXCHECK         " & Chr(9) & CStr(options.MaxCheck) & vbCrLf)
            Print(file, "DAMPLIMIT        " & Chr(9) & CStr(options.DampLimit) & vbCrLf)
            Print(file, "Unbalanced       " & Chr(9) & options.ActionIfUnbalanced & vbCrLf)
            Print(file, "Pattern          " & Chr(9) & CStr(options.Pattern) & vbCrLf)
            Print(file, "Demand Multiplier" & Chr(9) & CDecimalWrite(CStr(options.DemandMult)) & vbCrLf)
            Print(file, "Emitter Exponent " & Chr(9) & CDecimalWrite(CStr(options.EmitterExp)) & vbCrLf)
            Print(file, "Quality          " & Chr(9) & options.Quality & vbCrLf)
            Print(file, "Diffusivity      " & Chr(9) & CDecimalWrite(CStr(options.Diffusivity)) & vbCrLf)
            Print(file, "Tolerance        " & Chr(9) & CDecimalWrite(CStr(options.Tolerance)) & vbCrLf)
            Print(file, vbCrLf)
            'Prints [COORDINATES] info
            Print(file, "[COORDINATES]" + vbCrLf)
            Print(file, ";Node" + Chr(9) + "X-Coord" + Chr(9) + "Y-Coord" + vbCrLf)
            For Each c In coord
                If Not c Is Nothing Then
                    Print(file, " " + CStr(c.Number) + Chr(9) + CDecimalWrite(CStr(c.X)) + Chr(9) + CDecimalWrite(CStr(c.Y)) + vbCrLf)
                End If
            Next c

            Print(file, vbCrLf)
            'Prints [VERTICES] info
            Print(file, "[VERTICES]" + vbCrLf)
            Print(file, ";Link ID" + Chr(9) + "X-Coord" + Chr(9) + "Y-Coord" + vbCrLf)
            For Each v In vertices
                If Not v Is Nothing Then
                    Print(file, " " + CStr(v.Number) + Chr(9) + CDecimalWrite(CStr(v.X)) + Chr(9) + CDecimalWrite(CStr(v.Y)) + vbCrLf)
                End If
            Next v

            Print(file, vbCrLf)
            'Prints[LABELS] info
            Print(file, "[LABELS]" & vbCrLf)
            Print(file, ";X" + Chr(9) + "Y" + Chr(9) + "Label" + vbCrLf)
            For Each l In labels
                If Not l Is Nothing Then
                    ' The quotes keep label text that contains spaces together as one field.
                    Print(file, CDecimalWrite(CStr(l.X)) + Chr(9) + CDecimalWrite(CStr(l.Y)) + Chr(9) + Convert.ToChar(34) & l.Text & Convert.ToChar(34) + vbCrLf)
                End If
            Next

            Print(file, vbCrLf)
            Print(file, "[END]" + vbCrLf)
        End Sub


        Public Sub AddCommonJct(ByVal NameIn As String, ByVal NumberIn As Integer, ByVal XIn As Double, ByVal YIn As Double, ByVal TypeIn As EPA_JunctionTypes, ByVal index As Integer, Optional ByVal emitterIndex As Integer = 0, Optional ByVal isCheckValve As Boolean = False)
            ' Grows by one slot and fills the new last slot. allJcts must already be allocated,
            ' because reading .Length of an array that is Nothing throws.
            ReDim Preserve allJcts(0 To allJcts.Length)
            allJcts(allJcts.Length - 1) = New EPA_CommonJct
            allJcts(allJcts.Length - 1).setCommonJ(NameIn, NumberIn, XIn, YIn, TypeIn)

            ' index points into the array that matches TypeIn (jcts, pumps, reservoirs, tanks,
            ' valves, or pipes for a check valve), not into allJcts.
            Select Case TypeIn
                Case EPA_JunctionTypes.Jct 'Send a pointer to the pertinent junction
                    allJcts(allJcts.Length - 1).setJct(jcts(index))
                Case EPA_JunctionTypes.Pump 'Send a pointer to the pertinent pump
                    allJcts(allJcts.Length - 1).setPump(pumps(index))
                Case EPA_JunctionTypes.Reservoir 'Send a pointer to the pertinent reservoir
                    allJcts(allJcts.Length - 1).setReservoir(reservoirs(index))
                Case EPA_JunctionTypes.Tank 'Send a pointer to the pertinent tank
                    allJcts(allJcts.Length - 1).setTank(tanks(index))
                Case EPA_JunctionTypes.Valve 'Send a pointer to the pertinent valve or design a valve from the pipe
                    ' The new check valve is built from pipes(index) and is held only by this
                    ' allJcts entry. It is not added to valves, so the [VALVES] section of
                    ' PrintExportFile does not list it.
                    If isCheckValve Then  'if a check valve is placed as part of the change link process, have to create a valve 
                        Dim v As New EPA_Valve
                        v.setValve(pipes(index).Number, pipes(index).UpstreamNumber, pipes(index).DownstreamNumber, pipes(index).Diameter, pipes(index).MinorLoss, EPA_ValveTypes.CV, "", "", "")
                        allJcts(allJcts.Length - 1).setValve(v)
                    Else 'Otherwise if not, send the pointer
                        allJcts(allJcts.Length - 1).setValve(valves(index))
                    End If
                ' index selects the junction and emitterIndex selects the emitter. Leaving
                ' emitterIndex at its default of 0 points at slot 0 of emitters.
                Case EPA_JunctionTypes.Emitter 'Creates an emitter by sending pointers to a junction and an emitter
                    'Need to send both a pointer to the junction (coordinates etc.) and the emitter linked to it
                    allJcts(allJcts.Length - 1).setJct(jcts(index))
                    allJcts(allJcts.Length - 1).setEmitter(emitters(emitterIndex))
            End Select
        End Sub

        Public Sub SetCommonCoords(ByVal index As Integer, ByVal XIn As Double, ByVal YIn As Double)
            allJcts(index).setCoord(XIn, YIn)
        End Sub

        Public Sub AddJct(ByVal Name As String, ByVal Number As Integer, ByVal Elevation As Double, ByVal BaseDemand As Double, Optional ByVal DemandPattern As Integer = 0, Optional ByVal NameInFileIn As String = "")
            ' Same growth pattern as allJcts: jcts must already be allocated. The new junction
            ' always lands in the last slot, which CorrectUpstreamNode and CorrectDownstreamNode
            ' rely on.
            ReDim Preserve jcts(0 To jcts.Length)
            jcts(jcts.Length - 1) = New EPA_Jct
            jcts(jcts.Length - 1).setJunction(Name, Number, Elevation, BaseDemand, DemandPattern, NameInFileIn)
        End Sub

        Friend Sub SetPipeOnJct(ByVal JctName As String, ByVal PipeName As String, ByVal PipeDir As Integer)
            Dim j As EPA_Jct = FindJctFromNameInFile(JctName)
            If j Is Nothing Then Exit Sub
            j.AddPipeToJct(PipeName, PipeDir)
        End Sub

        ''' <summary>
        ''' Slot 0 of jcts, pipes and coord is never searched; real entries start at index 1.
        ''' Returns Nothing when no NameInFile matches.
        ''' </summary>
        Friend Function FindJctFromNameInFile(ByVal JctName As String) As EPA_Jct
            Dim i As Integer
            For i = 1 To jcts.Length - 1
                If jcts(i).NameInFile = JctName Then
                    Return jcts(i)
                End If
            Next i
            Return Nothing
        End Function

        Friend Function FindPipeFromNameInFile(ByVal PipeName As String) As EPA_Pipe
            Dim i As Integer
            For i = 1 To pipes.Length - 1
                If pipes(i).NameInFile = PipeName Then
                    Return pipes(i)
                End If
            Next i
            Return Nothing
        End Function

        Friend Function FindCoordFromJctName(ByVal Name As String) As EPA_Coordinate
            Dim i As Integer
            For i = 1 To coord.Length - 1
                If coord(i).Name = Name Then
                    Return coord(i)
                End If
            Next i
            Return Nothing
        End Function

        ''' <summary>
        ''' Falls off the end without a Return when no pipe matches, so the result is 0, the Integer
        ''' default. Slot 0 is never searched, so callers treat 0 as "not found". When several pipes
        ''' match, only the first index is returned.
        ''' </summary>
        Friend Function FindPipeFromUpstreamName(ByVal Name As String) As Integer
            Dim i As Integer
            For i = 1 To pipes.Length - 1
                If pipes(i).UpstreamName = Name Then
                    Return i
                End If
            Next i
        End Function

        ''' <summary>
        ''' Same rule as FindPipeFromUpstreamName: returns 0 when no pipe has this downstream name,
        ''' and only the first match otherwise.
        ''' </summary>
        Friend Function FindPipeFromDownstreamName(ByVal Name As String) As Integer
            Dim i As Integer
            For i = 1 To pipes.Length - 1
                If pipes(i).DownstreamName = Name Then
                    Return i
                End If
            Next i
        End Function

        Friend Sub CombineOverlaidJcts()
            'Figure out which junctions are at same location. If two 'jcts' are overlaid, combine them by setting the upstream and downstream 
            'values of pipes using the junction name in the pipe structure by the number of the remaining junction. 
            'The properties of the 1st encountered junction, in the jct and coord arrays, are kept i.e. the name in file and number. 
            'Remove all remaining junctions at that location and their corresponding coordinate structures.
            Dim removeJcts As New Queue
            Dim removePipeValues As New Queue
            Dim pipeDir As String
            ' Pairs are only collected here and nothing is removed until the scan ends, because
            ' removal shifts coord and would move the indexes under these loops. Each pair queues
            ' the later coordinate and the earlier one's name together, so the two queues stay in
            ' step. With three junctions at one point, the third is queued once, against the first.
            For i = 1 To coord.Length - 1
                For j = i + 1 To coord.Length - 1 Step 1
                    ' Uses exact Double equality, so points that differ only by rounding are not
                    ' merged.
                    If coord(j).X = coord(i).X AndAlso coord(j).Y = coord(i).Y AndAlso Not j = i AndAlso Not removeJcts.Contains(coord(j)) Then 'jct overlaid
                        removeJcts.Enqueue(coord(j))
                        removePipeValues.Enqueue(coord(i).Name)
                    End If
                Next j
            Next i

            ' Each pass dequeues removePipeValues exactly once. This keeps each
            ' kept name paired with its removed coordinate.
            For Each c As EPA_Coordinate In removeJcts
                Dim keptName As String = CStr(removePipeValues.Dequeue) 'name of the kept junction at this point
                Dim keptJct As EPA_Jct = FindJctFromNameInFile(keptName)
                Dim removePipeNum As Integer = -1 'this is the index of the pipe whose up/down stream values need to be set with removal of junction
                ' Only one pipe is repointed: the lowest-index pipe naming this junction upstream,
                ' or failing that, downstream. Any other pipe still attached to the removed
                ' junction keeps its old node number.
                removePipeNum = FindPipeFromUpstreamName(c.Name) 'Find in terms of upstream and downstream nodes, which pipe index points to the junction to be removed
                'If not connected upstream (from), then must be connected downstream
                If removePipeNum > 0 Then
                    pipeDir = "up"
                Else
                    removePipeNum = FindPipeFromDownstreamName(c.Name) 'Find in terms of upstream and downstream nodes, which pipe index points to the junction to be removed
                    pipeDir = "down"
                End If
                ' A kept name with no junction (NameInFile) leaves this node and its pipe as they are.
                If removePipeNum > 0 AndAlso keptJct Is Nothing Then Continue For
                If removePipeNum = 0 Then 'no pipe names this junction, so no pipe is repointed
                ElseIf pipeDir = "up" Then ' set the correct pipe properties
                    pipes(removePipeNum).UpstreamNumber = keptJct.Number 'Set upstream value (Node1) using name of the remaining junction based on removed junction's pipe number with name in file
                Else
                    pipes(removePipeNum).DownstreamNumber = keptJct.Number 'Set downstream value (Node2) using name of the remaining junction based on removed junction's pipe number with name in file
                End If
                RemoveCommonJctUsingName(c.Name) 'Removes jct from common jct (allJcts) array
                RemoveCoordUsingName(c.Name) 'Remove the coordinate 
            Next c
        End Sub

        'Note this should only be called by CombineOverlaidJcts()!
        Private Sub RemoveCommonJctUsingName(ByVal JctName As String)
            'Removes the named jct from the array and then renumbers (i.e. pipe1Num = Pipe1Num-1)
            Dim i As Integer
            Dim removeNum As Integer = -1
            For i = 1 To allJcts.Length - 1
                ' Entries in allJcts carry the name with a "Branch " prefix, so the bare junction
                ' name is prefixed before comparing.
                If allJcts(i).Name = "Branch " & JctName Then
                    removeNum = i
                ElseIf Not removeNum < 0 Then
                    ' Every entry after the match moves down one slot, and the duplicated last
                    ' slot is then trimmed. For example, [x, A, B, C] with B removed becomes [x,
                    ' A, C].
                    allJcts(i - 1) = allJcts(i)
                End If
            Next i
            If Not removeNum < 0 Then
                ' Shrinks only when a match was found, so an unknown name leaves the array as it
                ' was.
                ReDim Preserve allJcts(0 To allJcts.Length - 2)
            End If
        End Sub

        Private Sub RemoveJctUsingName(ByVal JctName As String)
            'Removes the named jct from the array and then renumbers (i.e. pipe1Num = Pipe1Num-1)
            Dim i As Integer
            Dim removeNum As Integer = -1
            For i = 1 To jcts.Length - 1
                If jcts(i).NameInFile = JctName Then
                    removeNum = i
                ElseIf Not removeNum < 0 Then
                    jcts(i - 1) = jcts(i)
                End If
            Next i
            If Not removeNum < 0 Then
                ReDim Preserve jcts(0 To jcts.Length - 2)
            End If
        End Sub

        Private Sub RemoveCoordUsingName(ByVal Name As String)
            'Removes the named coordinate structure by name from the array and then renumbers (i.e. pipe1Num = Pipe1Num-1)
            Dim i As Integer
            Dim removeNum As Integer = -1
            For i = 1 To coord.Length - 1
                If coord(i).Name = Name Then
                    removeNum = i
                ElseIf Not removeNum < 0 Then
                    coord(i - 1) = coord(i)
                End If
            Next i
            ' The array shrinks only when a name matched, so an unknown name leaves it as it was.
            If Not removeNum < 0 Then
                ReDim Preserve coord(0 To coord.Length - 2) 'resize
            End If
        End Sub

        Public Sub AddPipe(ByVal NumberIn As Integer, ByVal upIn As Integer, ByVal downIn As Integer, ByVal LengthIn As Double, ByVal DiamIn As Double, ByVal RoughnessIn As Double, ByVal LossIn As Double, Optional ByVal StatusIn As EPA_PipeStatus = EPA_PipeStatus.OPEN, Optional ByVal isUpFormerLink As Boolean = False, Optional ByVal isDownFormerLink As Boolean = False, Optional ByVal NameIn As String = "", Optional ByVal NameInFileIn As String = "", Optional ByVal upJctNameIn As String = "", Optional ByVal downJctNameIn As String = "")
            ReDim Preserve pipes(0 To pipes.Length)
            pipes(pipes.Length - 1) = New EPA_Pipe
            pipes(pipes.Length - 1).setPipe(NumberIn, upIn, downIn, LengthIn, DiamIn, RoughnessIn, LossIn, StatusIn, isUpFormerLink, isDownFormerLink, NameIn, NameInFileIn, upJctNameIn, downJctNameIn)
        End Sub

        ''' <summary>
        ''' Example: pipe numbers 3, 7 and 5 give 8. With only slot 0 present the result is 1, and
        ''' slot 0 is never read.
        ''' </summary>
        Public Function EPA_GetAvailablePipeNum() As Integer
            'Returns the next available epanet number for the pipe sequence when adding a new pipe
            Dim MaxPipeNum As Integer
            If pipes.Length > 1 Then
                MaxPipeNum = pipes(1).Number
                Dim i As Integer
                For i = 2 To pipes.Length - 1
                    If pipes(i).Number > MaxPipeNum Then MaxPipeNum = pipes(i).Number
                Next i
            Else
                MaxPipeNum = 0
            End If
            Return MaxPipeNum + 1
        End Function

        ''' <summary>
        ''' Index 0 is skipped for the same reason as in CorrectUpstreamNode.
        ''' </summary>
        Public Sub AddVertexToPipe(ByVal i As Integer, ByVal vertex As EPA_Vertex) 'This is the index of the pipe and the vertex to be added
            If i = 0 Then Exit Sub
            pipes(i).setVertex(vertex)
        End Sub

        ''' <summary>
        ''' Points the pipe's upstream end at the most recently added junction, so call it right
        ''' after AddJct. Index 0 is ignored because it is the not-found value of the pipe finders.
        ''' </summary>
        Public Sub CorrectUpstreamNode(ByVal index As Integer)
            If index = 0 Then Exit Sub
            pipes(index).UpstreamNumber = jcts(jcts.Length - 1).Number
        End Sub

        Public Sub CorrectDownstreamNode(ByVal index As Integer)
            If index = 0 Then Exit Sub
            pipes(index).DownstreamNumber = jcts(jcts.Length - 1).Number
        End Sub

    End Class

End Class
