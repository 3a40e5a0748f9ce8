' Turns piping-model files into display objects for the transfer-pipe layout form. The Caesar
' neutral file reader rebuilds absolute node positions from per-element offsets and a few known
' coordinates. It then emits one pipe per element into PCFObjs, followed by bends, valves,
' reducers, flanges and branch tees placed at their pipe's end point. It writes the form-level
' CNF, nodes and NodePoints as it goes. The EPANET helpers look up pipes and junctions by number,
' classify nodes, and swap a pipe's ends to match a node's base demand.
Partial Friend Class TransferPipeLayout_Form
    Inherits Form

#Region "Caesar Section"

    ''' <summary>
    ''' Clears and rebuilds PCFObjs, NodePoints and nodes from the named file. Node positions are
    ''' solved first, then every element becomes a pipe, and fittings are collected separately so
    ''' they are added after all pipes. The intersection search relies on PCFObjs holding only pipes
    ''' at that stage.
    ''' </summary>
    Public Sub ReadCNFFile(ByVal sFile As String)


        ' An empty path leaves every collection as it was, including the previous PCFObjs.
        If sFile = "" Then Exit Sub

        PCFObjs.Clear()

        Dim PCFBends As New List(Of PCFObject)

        ' Kept in the form-level CNF field, so unit labels and sub-tables stay reachable after
        ' this method returns.
        CNF = New CaesarNeutralFile(sFile)
        Dim Elements As List(Of CaesarNeutralFile.CNFElement) = CNF.Elements

        ' Coordinate units come from the length label, and bore units come from the diameter label
        ' further down.
        PCFObjs.CoordUnits = PCFObjects.TranslateUnits(CNF.UnitData.LengthLabel)

        '' Estimate elevations
        NodePoints.Clear()

        ' Keyed "from-to", so elements that repeat a node pair keep only the first element's
        ' offset.
        nodes = New Dictionary(Of String, Cnode)
        Dim nodes1 As New Dictionary(Of String, Cnode)

        ' Registers every node with an unknown (Nothing) position, so the propagation loop can
        ' index NodePoints by either end of any element without missing keys.
        For Each Element As CaesarNeutralFile.CNFElement In Elements
            If NodePoints.ContainsKey(CInt(Element.FromNode)) Then
            Else
                NodePoints.Add(CInt(Element.FromNode), Nothing)
            End If
            If NodePoints.ContainsKey(CInt(Element.ToNode)) Then
            Else
                NodePoints.Add(CInt(Element.ToNode), Nothing)
            End If
        Next

        Dim isFirstNode As Boolean = True

        For Each Element As CaesarNeutralFile.CNFElement In Elements

            If nodes.ContainsKey(Element.FromNode & "-" & Element.ToNode) Then
            Else
                Dim n As New Cnode
                n.FromNode = CInt(Element.FromNode)
                n.ToNode = CInt(Element.ToNode)

                ' The element's DeltaX/Y/Z is the offset from its from node to its to node. For
                ' example, 10 to 20 with delta (5,0,0) puts node 20 five units along X from node
                ' 10.
                n.PointDelta = New PCFPoint("END-POINT", Element.DeltaX, Element.DeltaY, Element.DeltaZ, Element.Diameter, Element.ToNode)
                nodes.Add(Element.FromNode & "-" & Element.ToNode, n)

                ' Anchors the first element's from node, at its file coordinate or at the origin,
                ' so propagation has at least one known point.
                If isFirstNode Then

                    Dim pt2 As PCFPoint

                    If CNF.Coords.ContainsKey(CInt(Element.FromNode)) Then
                        pt2 = New PCFPoint("END-POINT", CNF.Coords.Item(CInt(Element.FromNode)).X, CNF.Coords.Item(CInt(Element.FromNode)).Y, CNF.Coords.Item(CInt(Element.FromNode)).Z, 0.0, Element.FromNode)
                    Else
                        pt2 = New PCFPoint("END-POINT", 0.0, 0.0, 0.0, 0.0, Element.FromNode)
                    End If

                    NodePoints(CInt(Element.FromNode)) = pt2
                    isFirstNode = False
                End If
            End If
        Next

        ' Every node with an explicit coordinate in the file is seeded here, overwriting the
        ' first-node anchor when that node has one.
        For Each coordNode As Integer In CNF.Coords.Keys
            NodePoints(coordNode) = New PCFPoint("END-POINT", CNF.Coords.Item(coordNode).X, CNF.Coords.Item(coordNode).Y, CNF.Coords.Item(coordNode).Z, 0.0, coordNode)
        Next

        Dim done As Integer = -1
        Dim n2 As Integer = 0
        Dim ptStart As PCFPoint
        Dim aNode As Integer
        ' Repeats passes until a pass finds no unknown end. In each pass, a known from point fixes
        ' the to point as from + delta, and a known to point fixes the from point as to - delta.
        ' Known values are recomputed too, so propagated positions can replace seeded ones, and
        ' results depend on dictionary order.
        Do Until done = 0

            done = 0

            For Each cn As Cnode In nodes.Values
                ptStart = NodePoints(cn.FromNode)

                If ptStart Is Nothing Then
                    If done = 0 Then
                        ' Remembers the first unresolved node of this pass as a candidate anchor
                        ' in case the pass makes no progress.
                        aNode = cn.FromNode
                    End If
                    done += 1
                Else
                    Dim ptEnd As New PCFPoint("END-POINT", ptStart.X + cn.PointDelta.X, ptStart.Y + cn.PointDelta.Y, ptStart.Z + cn.PointDelta.Z, 0.0, cn.ToNode)
                    NodePoints(cn.ToNode) = ptEnd
                End If

                ptStart = NodePoints(cn.ToNode)

                If ptStart Is Nothing Then
                    If done = 0 Then
                        aNode = cn.ToNode
                    End If
                    done += 1
                Else
                    Dim ptEnd As New PCFPoint("END-POINT", ptStart.X - cn.PointDelta.X, ptStart.Y - cn.PointDelta.Y, ptStart.Z - cn.PointDelta.Z, 0.0, cn.FromNode)
                    NodePoints(cn.FromNode) = ptEnd
                End If

            Next

            ' When two consecutive passes leave the same number of unknown ends, the remaining
            ' elements are not connected to any known point. The remembered node is then anchored
            ' at its file coordinate or the origin, which starts a new disconnected piece of the
            ' model.
            If done > 0 Then

                If n2 = done Then
                    If CNF.Coords.ContainsKey(aNode) Then
                        NodePoints(aNode) = New PCFPoint("END-POINT", CNF.Coords.Item(aNode).X, CNF.Coords.Item(aNode).Y, CNF.Coords.Item(aNode).Z, 0.0, aNode)
                    Else
                        NodePoints(aNode) = New PCFPoint("END-POINT", 0.0, 0.0, 0.0, 0.0, aNode)
                    End If
                Else
                    ' For example, counts of 4 then 4 trigger the anchor, while 4 then 2 only
                    ' record the new count and loop again.
                    n2 = done
                End If
            End If
        Loop

        Dim key As String = ""
        For Each cn As Cnode In nodes.Values

            key = cn.FromNode.ToString & "-" & cn.ToNode.ToString
            If nodes1.ContainsKey(key) Then
            Else
                ' Start and end refer to the same PCFPoint objects held in NodePoints, so adjacent
                ' elements share one instance per node.
                cn.PointStart = NodePoints(cn.FromNode)
                cn.PointEnd = NodePoints(cn.ToNode)

                ' Y is used as the vertical axis, and elevation is copied from it.
                cn.PointStart.Elevation = cn.PointStart.Y
                cn.PointEnd.Elevation = cn.PointEnd.Y

                nodes1.Add(key, cn)
            End If

            For Each cn2 As Cnode In cn.ToNodes
                key = cn.FromNode.ToString & "-" & cn2.FromNode.ToString
                If nodes1.ContainsKey(key) Then

                Else
                    Dim cn3 As New Cnode
                    cn3.PointStart = cn.PointEnd
                    cn3.PointEnd = cn2.PointEnd

                    cn.PointStart.Elevation = cn.PointStart.Y
                    cn.PointEnd.Elevation = cn.PointEnd.Y
                    nodes1.Add(key, cn2)
                End If
            Next

        Next

        Dim ct As Integer
        ct = 1

        ' One pipe per element, in file order. Any fittings the element references are built here
        ' but held in PCFBends until the final loop.
        For Each Element As CaesarNeutralFile.CNFElement In Elements
            Dim pipe As New PCFObject(PCFObjectTypeEnum.Pipe)
            pipe.PCFOriginalType = "Element"
            pipe.PCFFromNode = CInt(Element.FromNode)
            pipe.PCFToNode = CInt(Element.ToNode)
            ' Pipes are numbered 1, 2, 3… in element order, independent of node numbers.
            pipe.PCFTypeIndex = ct
            ct += 1

            pipe.PCFMisc = Element.ToString

            ' Bore is outside diameter minus twice the wall. For example, 10.75 with a 0.365 wall
            ' gives 10.02.
            pipe.PropDiameter = CSng(Element.Diameter - 2 * Element.WallThickness)
            pipe.PropDiameterUnits = PCFObjects.TranslateUnits(CNF.UnitData.DiameterLabel)

            'caesar allowes for different units for each element; pcf espects a consistent bore units for all object
            PCFObjs.BoreUnits = PCFObjects.TranslateUnits(CNF.UnitData.DiameterLabel)

            pipe.PropLengthUnits = PCFObjects.TranslateUnits(CNF.UnitData.LengthLabel)
            ' The pipe is added before its points, so it is listed even when the coordinate lookup
            ' below fails.
            PCFObjs.Add(pipe)

            ' Two END-POINTs, start then end, are copied from the solved node positions with the
            ' pipe's bore. Later code reads the end point as item 1.
            Try

                Dim pt As PCFPoint

                pt = nodes1(pipe.PCFFromNode & "-" & pipe.PCFToNode).PointStart

                pipe.PCFPoints.Add(New PCFPoint("END-POINT", pt.X, pt.Y, pt.Z, pipe.PropDiameter, pt.DisplayInfo))

                pt = nodes1(pipe.PCFFromNode & "-" & pipe.PCFToNode).PointEnd

                pipe.PCFPoints.Add(New PCFPoint("END-POINT", pt.X, pt.Y, pt.Z, pipe.PropDiameter, pt.DisplayInfo))
            Catch ex As Exception
                Debugger.Break()
            End Try

            ' Component indexes in the element are 1-based references into the matching CNF table.
            ' Zero or less means none, and an index beyond the table leaves a not-found note in
            ' the text.
            If Element.BendIndex > 0 Then
                Dim bend As New PCFObject(PCFObjectTypeEnum.Bend)
                bend.PCFOriginalType = "Bend"
                ' Placeholder centre point built from the deltas in Z, X, Y order. The final loop
                ' replaces it with the linked pipe's end point.
                bend.PCFPoints.Add(New PCFPoint("CENTRE-POINT", CSng(Element.DeltaZ), CSng(Element.DeltaX), CSng(Element.DeltaY), CSng(Element.Diameter), CStr(Element.FromNode)))
                bend.PCFTypeIndex = Element.BendIndex

                If CNF.Bends.Count >= Element.BendIndex Then
                    bend.PCFMisc = CNF.Bends(Element.BendIndex - 1).ToString
                    ' The fitting's node is set only when the table entry exists. It is used later
                    ' to look up the fitting's elevation.
                    bend.PCFFromNode = CInt(Element.ToNode)
                Else
                    bend.PCFMisc = pipe.PCFMisc & "Index Object not found: BendIndex" & Chr(13) & Chr(10)
                End If

                bend.PCFObjectLink = pipe
                PCFBends.Add(bend)
            End If

            If Element.RigidIndex > 0 Then
                Dim valve As New PCFObject(PCFObjectTypeEnum.Valve)
                valve.PCFOriginalType = "Rigid"

                valve.PCFPoints.Add(New PCFPoint("CENTRE-POINT", CSng(Element.DeltaZ), CSng(Element.DeltaX), CSng(Element.DeltaY), CSng(Element.Diameter), CStr(Element.FromNode)))
                valve.PCFTypeIndex = Element.RigidIndex

                If CNF.Rigids.Count >= Element.RigidIndex Then
                    valve.PCFMisc = CNF.Rigids(Element.RigidIndex - 1).ToString
                    valve.PCFFromNode = CInt(Element.ToNode)
                Else
                    valve.PCFMisc = pipe.PCFMisc & "Index Object not found: RigidIndex" & Chr(13) & Chr(10)
                End If

                valve.PCFObjectLink = pipe
                PCFBends.Add(valve)
            End If

            If Element.ReducerIndex > 0 Then
                Dim Reducer As New PCFObject(PCFObjectTypeEnum.Reducer)
                Reducer.PCFOriginalType = "Reducer"
                Reducer.PCFPoints.Add(New PCFPoint("CENTRE-POINT", CSng(Element.DeltaZ), CSng(Element.DeltaX), CSng(Element.DeltaY), CSng(Element.Diameter), CStr(Element.FromNode)))
                Reducer.PCFTypeIndex = Element.ReducerIndex

                If CNF.Reducers.Count >= Element.ReducerIndex Then
                    Reducer.PCFMisc = CNF.Reducers(Element.ReducerIndex - 1).ToString
                    Reducer.PCFFromNode = CInt(Element.ToNode)
                Else
                    Reducer.PCFMisc = pipe.PCFMisc & "Index Object not found: ReducerIndex" & Chr(13) & Chr(10)
                End If

                Reducer.PCFObjectLink = pipe
                PCFBends.Add(Reducer)
            End If

            If Element.FlangeIndex > 0 Then
                ' Flanges get no PCF object type, but they are still linked and placed like the
                ' other fittings.
                Dim Flange As New PCFObject(PCFObjectTypeEnum.None)
                Flange.PCFOriginalType = "Flange"
                Flange.PCFPoints.Add(New PCFPoint("CENTRE-POINT", CSng(Element.DeltaZ), CSng(Element.DeltaX), CSng(Element.DeltaY), CSng(Element.Diameter), CStr(Element.FromNode)))
                Flange.PCFTypeIndex = Element.FlangeIndex

                If CNF.Flanges.Count >= Element.FlangeIndex Then
                    Flange.PCFMisc = CNF.Flanges(Element.FlangeIndex - 1).ToString
                    Flange.PCFFromNode = CInt(Element.ToNode)
                Else
                    Flange.PCFMisc = pipe.PCFMisc & "Index Object not found: FlangeIndex" & Chr(13) & Chr(10)
                End If

                Flange.PCFObjectLink = pipe
                PCFBends.Add(Flange)
            End If

            ' Load, support and naming data do not become separate objects; each referenced entry
            ' is appended to the pipe's text as a titled section.
            If Element.ExpansionJointIndex > 0 Then
                pipe.PCFMisc += Chr(13) & Chr(10)
                pipe.PCFMisc += "Expansion Joint -----------------------------------------" & Chr(13) & Chr(10)
                If CNF.ExpansionJoints.Count >= Element.ExpansionJointIndex Then
                    pipe.PCFMisc += CNF.ExpansionJoints(Element.ExpansionJointIndex - 1).ToString & Chr(13) & Chr(10)
                    pipe.PCFFromNode = CInt(Element.FromNode)
                Else
                    pipe.PCFMisc += "Index Object not found: ExpansionJointIndex" & Chr(13) & Chr(10)
                End If
            End If

            If Element.DisplacementIndex > 0 Then
                pipe.PCFMisc += Chr(13) & Chr(10)
                pipe.PCFMisc += "Displacement -----------------------------------------" & Chr(13) & Chr(10)
                If CNF.Displacements.Count >= Element.DisplacementIndex Then
                    pipe.PCFMisc += CNF.Displacements(Element.DisplacementIndex - 1).ToString & Chr(13) & Chr(10)
                Else
                    pipe.PCFMisc += "Index Object not found: DisplacementIndex" & Chr(13) & Chr(10)
                End If
            End If

            If Element.ForceIndex > 0 Then
                pipe.PCFMisc += Chr(13) & Chr(10)
                pipe.PCFMisc += "Force -----------------------------------------" & Chr(13) & Chr(10)
                If CNF.ForceMoments.Count >= Element.ForceIndex Then
                    pipe.PCFMisc += CNF.ForceMoments(Element.ForceIndex - 1).ToString & Chr(13) & Chr(10)
                Else
                    pipe.PCFMisc += "Index Object not found: ForceIndex" & Chr(13) & Chr(10)
                End If
            End If

            If Element.UniformLoadIndex > 0 Then
                pipe.PCFMisc += Chr(13) & Chr(10)
                pipe.PCFMisc += "Uniform Load -----------------------------------------" & Chr(13) & Chr(10)
                If CNF.UniformLoads.Count >= Element.UniformLoadIndex Then
                    pipe.PCFMisc += CNF.UniformLoads(Element.UniformLoadIndex - 1).ToString & Chr(13) & Chr(10)
                Else
                    pipe.PCFMisc += "Index Object not found: UniformLoadIndex" & Chr(13) & Chr(10)
                End If
            End If

            If Element.WindLoadIndex > 0 Then
                pipe.PCFMisc += Chr(13) & Chr(10)
                pipe.PCFMisc += "Wind Load -----------------------------------------" & Chr(13) & Chr(10)
                If CNF.WindLoads.Count >= Element.WindLoadIndex Then
                    pipe.PCFMisc += CNF.WindLoads(Element.WindLoadIndex - 1).ToString & Chr(13) & Chr(10)
                Else
                    pipe.PCFMisc += "Index Object not found: WindLoadIndex" & Chr(13) & Chr(10)
                End If
            End If

            If Element.ElementOffsetIndex > 0 Then
                pipe.PCFMisc += Chr(13) & Chr(10)
                pipe.PCFMisc += "Element Offset -----------------------------------------" & Chr(13) & Chr(10)
                If CNF.ElementOffsets.Count >= Element.ElementOffsetIndex Then
                    pipe.PCFMisc += CNF.ElementOffsets(Element.ElementOffsetIndex - 1).ToString & Chr(13) & Chr(10)
                Else
                    pipe.PCFMisc += "Index Object not found: ElementOffsetIndex" & Chr(13) & Chr(10)
                End If
            End If

            If Element.AllowableStressIndex > 0 Then
                pipe.PCFMisc += Chr(13) & Chr(10)
                pipe.PCFMisc += "Allowable Stress -----------------------------------------" & Chr(13) & Chr(10)
                If CNF.AllowableStresses.Count >= Element.AllowableStressIndex Then
                    pipe.PCFMisc += CNF.AllowableStresses(Element.AllowableStressIndex - 1).ToString & Chr(13) & Chr(10)
                Else
                    pipe.PCFMisc += "Index Object not found: AllowableStressIndex" & Chr(13) & Chr(10)
                End If
            End If

            If Element.NodeNameIndex > 0 Then
                pipe.PCFMisc += Chr(13) & Chr(10)
                pipe.PCFMisc += "Node Name -----------------------------------------" & Chr(13) & Chr(10)
                If CNF.NodeNames.Count >= Element.NodeNameIndex Then
                    pipe.PCFMisc += CNF.NodeNames(Element.NodeNameIndex - 1).ToString & Chr(13) & Chr(10)
                Else
                    pipe.PCFMisc += "Index Object not found: NodeNameIndex" & Chr(13) & Chr(10)
                End If
            End If

        Next

        ' Each intersection with a positive node number becomes a branch object at that node.
        Dim intersections As List(Of CaesarNeutralFile.CNFIntersection) = CNF.Intersections
        Dim intersectionCt As Integer = 1

        For Each intersection As CaesarNeutralFile.CNFIntersection In intersections
            Dim point As Integer = 0
            ' Val parses the leading number of the node text, so text that does not start with a
            ' number yields 0 and is skipped.
            If CInt(Val(intersection.Node)) > 0 Then
                point = CInt(Val(intersection.Node))
            End If
            If point > 0 Then
                Dim intersection1 As New PCFObject(PCFObjectTypeEnum.Branch)
                intersection1.PCFOriginalType = "Intersection"

                Dim ot As PCFObject = Nothing

                intersection1.PCFTypeIndex = intersectionCt

                ' Prefers a pipe that starts at the node and uses its start point. Only pipes are
                ' in PCFObjs here, so fittings cannot match.
                For Each candidate As PCFObject In PCFObjs
                    If candidate.PCFFromNode = point Then
                        ot = candidate
                        intersection1.PCFPoints.Add(New PCFPoint("CENTRE-POINT", ot.PCFPoints.Item(0).X, ot.PCFPoints.Item(0).Y, ot.PCFPoints.Item(0).Z, 0.0, CStr(ot.PCFFromNode))) 'set to point 1
                        intersection1.PCFMisc = intersection.ToString

                        intersection1.PCFFromNode = ot.PCFFromNode
                        PCFBends.Add(intersection1)
                        Exit For
                    End If
                Next

                ' Falls back to a pipe that ends at the node and uses its end point. If neither
                ' search matches, the branch is not added.
                If ot Is Nothing Then

                    For Each candidate As PCFObject In PCFObjs
                        If candidate.PCFToNode = point Then
                            ot = candidate
                            intersection1.PCFPoints.Add(New PCFPoint("CENTRE-POINT", ot.PCFPoints.Item(1).X, ot.PCFPoints.Item(1).Y, ot.PCFPoints.Item(1).Z, 0.0, CStr(ot.PCFToNode))) 'set to point 2
                            intersection1.PCFMisc = intersection.ToString

                            intersection1.PCFFromNode = ot.PCFToNode
                            PCFBends.Add(intersection1)
                            Exit For
                        End If
                    Next

                End If
                ' The tee's point is made new from the pipe's coordinates; like every node it
                ' takes its elevation from the node's Y.
                If ot IsNot Nothing Then intersection1.PCFPoints.Item(0).Elevation = NodePoints(point).Elevation
                ' The counter advances for every positive node, whether or not a pipe was found,
                ' so branch indexes can skip numbers.
                intersectionCt += 1
            End If
        Next

        ' Intersections have no linked pipe and keep their own point. Every other fitting is moved
        ' to its pipe's end point, and all of them are appended after the pipes.
        For Each PCFBend As PCFObject In PCFBends
            If PCFBend.PCFObjectLink Is Nothing Then
            Else
                PCFBend.PCFPoints.Item(0) = New PCFPoint("CENTRE-POINT", PCFBend.PCFObjectLink.PCFPoints.Item(1).X, PCFBend.PCFObjectLink.PCFPoints.Item(1).Y, PCFBend.PCFObjectLink.PCFPoints.Item(1).Z, PCFBend.PCFObjectLink.PCFPoints.Item(1).NominalDiameter, PCFBend.PCFObjectLink.PCFPoints.Item(1).DisplayInfo)
                Try
                    ' A node missing from NodePoints raises here and is caught, which leaves that
                    ' point's elevation unset.
                    PCFBend.PCFPoints.Item(0).Elevation = NodePoints(PCFBend.PCFFromNode).Elevation
                Catch ex As Exception
                End Try
            End If

            PCFObjs.Add(PCFBend)
        Next

        ' Runs once after all pipes and fittings are in the collection.
        PCFObjs.FinalizePFCProperties()

    End Sub
#End Region

#Region "EPA Section"


    ''' <summary>
    ''' EPANET flow unit codes for cubic feet per second, gallons per minute, million and imperial
    ''' million gallons per day, and acre-feet per day are treated as imperial. Any other text,
    ''' including an empty string, is treated as metric.
    ''' </summary>
    Public Function EPA_GetUnitType(ByVal units As String) As EPA_UnitType
        'MGD = million gallons per day
        If units = "CFS" Or units = "GPM" Or units = "MGD" Or units = "IMGD" Or units = "AFD" Then
            Return EPA_UnitType.Imperial
        End If
        Return EPA_UnitType.Metric
    End Function

    ''' <summary>
    ''' True only when no pipe starts at the node and exactly one pipe ends there. For example, node
    ''' 7 as the downstream end of pipe 3 alone gives True, and as the downstream end of pipes 3 and
    ''' 5 gives False. The pipe array is read from index 1, and slot 0 is never examined.
    ''' </summary>
    Friend Function EPA_IsDeadEnd(ByVal number As Integer, ByVal import As EPANetFile.EPA_Info) As Boolean
        Dim p As Integer
        Dim ct As Integer = 0
        Dim pipes() As EPANetFile.EPA_Pipe = import.GetPipes
        For p = 1 To pipes.Length - 1
            If pipes(p).UpstreamNumber = number Then
                Return False
            End If
            If pipes(p).DownstreamNumber = number Then
                ct += 1
            End If
        Next

        ' No matching pipes, or an empty array, leaves the count at 0 and returns False.
        If ct = 1 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Mirror of EPA_IsDeadEnd: True only when no pipe ends at the node and exactly one pipe starts
    ''' there. No return type is declared, so the Boolean comes back as Object.
    ''' </summary>
    Friend Function EPA_IsAssignedFlow(ByVal number As Integer, ByVal import As EPANetFile.EPA_Info)
        Dim p As Integer
        Dim ct As Integer = 0
        Dim pipes() As EPANetFile.EPA_Pipe = import.GetPipes
        For p = 1 To pipes.Length - 1
            If pipes(p).DownstreamNumber = number Then
                Return False
            End If
            If pipes(p).UpstreamNumber = number Then
                ct += 1
            End If
        Next

        If ct = 1 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Takes the first pipe from index 1 that touches the node. Within a pipe, the downstream match
    ''' is tested before the upstream one. The pipe's ends are swapped when the node's base demand
    ''' conflicts with its role, and the node's junction is told whether that happened.
    ''' </summary>
    Friend Sub EPA_CheckAssignedFlowPipeDirection(ByVal number As Integer, ByVal import As EPANetFile.EPA_Info)
        Dim p As Integer
        Dim ct As Integer = 0
        Dim pipes() As EPANetFile.EPA_Pipe = import.GetPipes
        ' Junctions come from the form's EPA object rather than the import argument, so both must
        ' describe the same network.
        Dim joints() As EPANetFile.EPA_CommonJct = EPA.EPAInfo.GetCommonJcts
        Dim upstream As Boolean


        Dim pipeIdx As Integer = -1

        For p = 1 To pipes.Length - 1
            If pipes(p).DownstreamNumber = number Then
                pipeIdx = p

                upstream = False

                Exit For
            End If
            If pipes(p).UpstreamNumber = number Then
                pipeIdx = p
                upstream = True

                Exit For
            End If
        Next

        If pipeIdx > -1 Then

            Dim jo As EPANetFile.EPA_CommonJct
            Dim jd As EPANetFile.EPA_CommonJct
            Dim reversed As Boolean = False

            ' Finds the junction records for the chosen pipe's upstream end (jo) and downstream
            ' end (jd). With duplicate numbers, the last match wins.
            For p = 1 To joints.Length - 1
                If joints(p).Number = pipes(pipeIdx).UpstreamNumber Then
                    jo = joints(p)
                End If
                If joints(p).Number = pipes(pipeIdx).DownstreamNumber Then
                    jd = joints(p)
                End If
            Next

            ' In EPANET a positive base demand draws water out. A drawing node should receive
            ' flow, so a pipe that starts there has its end numbers and names swapped.
            If upstream AndAlso jo.jct.BaseDemand > 0.0 Then
                pipes(pipeIdx).UpstreamNumber = jd.Number
                pipes(pipeIdx).UpstreamName = jd.Name
                pipes(pipeIdx).DownstreamNumber = jo.Number
                pipes(pipeIdx).DownstreamName = jo.Name
                reversed = True
            ElseIf Not upstream AndAlso jd.jct.BaseDemand < 0.0 Then
                pipes(pipeIdx).UpstreamNumber = jd.Number
                pipes(pipeIdx).UpstreamName = jd.Name
                pipes(pipeIdx).DownstreamNumber = jo.Number
                pipes(pipeIdx).DownstreamName = jo.Name
                reversed = True
            End If

            ' The flag goes to the junction of the node being checked, and it is False when the
            ' pipe was left as it was.
            If upstream Then
                jo.setDirectionReversed(reversed)
            Else
                jd.setDirectionReversed(reversed)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match on the curve ID text, searching from index 1. The first match is
    ''' returned, and Nothing when none matches.
    ''' </summary>
    Friend Function GetCurveFromNumber(ByVal CurveIDToFind As String, ByVal curves() As EPANetFile.EPA_Curve) As EPANetFile.EPA_Curve
        Dim i As Integer

        For i = 1 To curves.Length - 1
            If curves(i).CurveID = CurveIDToFind Then
                Return curves(i)
            End If
        Next


        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a junction's type to the label stored as the object's original type.
    ''' </summary>
    Private Function GetEPANETOriginalTypeString(ByVal EPAJct As EPANetFile.EPA_CommonJct) As String
        Select Case EPAJct.Type
            Case EPANetFile.EPA_JunctionTypes.Jct
                Return "Junction"
            Case EPANetFile.EPA_JunctionTypes.Tank
                Return "Tank"
            Case EPANetFile.EPA_JunctionTypes.Reservoir
                Return "Reservoir"
            Case EPANetFile.EPA_JunctionTypes.Emitter
                Return "Emitter"
            Case EPANetFile.EPA_JunctionTypes.Valve
                Return "Valve"
            Case EPANetFile.EPA_JunctionTypes.Pump
                Return "Pump"
        End Select

        ' Any type outside the listed cases is labelled as a plain junction.
        Return "Junction"
    End Function

#End Region

End Class
