Imports Northwoods.Go

Public Class DirectedDiagram
  Friend Class DiagramJunction
    Friend Number As Integer
    Friend Elevation As Single
    Friend Visited As Boolean = False

    ''' <summary>
    ''' Elevation is in feet, stored as given (no rounding).
    ''' </summary>
    Friend Sub New(ByVal NumberIn As Integer, ByVal ElevationIn As Single)
      Number = NumberIn
      Elevation = ElevationIn
    End Sub
  End Class

  Friend Class DiagramPipe
    Friend Number As Integer
    Friend Length As Single
    Friend StartNode As Integer
    Friend EndNode As Integer

    Friend Sub New(ByVal NumberIn As Integer, ByVal LengthIn As Single, ByVal StartNodeIn As Integer, ByVal EndNodeIn As Integer)
      Number = NumberIn
      Length = LengthIn
      StartNode = StartNodeIn
      EndNode = EndNodeIn
    End Sub

    Friend Function NodePairRefersToThisPipe(ByVal StartNodeIn As Integer, ByVal EndNodeIn As Integer)
      ' Direction matters: a pipe from 3 to 7 matches (3, 7) but not (7, 3).
      Return Me.StartNode = StartNodeIn And Me.EndNode = EndNodeIn
    End Function
  End Class

  Friend Junctions As New List(Of DiagramJunction)
  Friend Pipes As New List(Of DiagramPipe)

  ''' <summary>
  ''' Field initialisers run before the constructor body, so this holds Me before
  ''' BuildDiagramRepresentation has filled the lists.
  ''' </summary>
  Private ShortestPaths As New ShortestPath(Me)

  Public Sub New()
    BuildDiagramRepresentation()
  End Sub

  Friend Sub BuildDiagramRepresentation(Optional ByVal ExcludeClosedPipes As Boolean = False)
    GetCurrentConnections(Junctions, Pipes, ExcludeClosedPipes)
  End Sub

  'Diagram always comes out with pipes in order of pipe number.
  Private Sub GetCurrentConnections(ByRef JunctionsIn As List(Of DiagramJunction), ByRef PipesIn As List(Of DiagramPipe),
                                    Optional ByVal ExcludeClosedPipes As Boolean = False)

    JunctionsIn.Clear()
    PipesIn.Clear()

    For JctIndex As Integer = 1 To MaxJctIndex
      Dim ElevationFt As Single

      ' A tank is ranked by its liquid surface elevation rather than by a junction elevation.
      If JctObj(JctIndex).JctType = JunctionType.Tank Then
        ElevationFt = JctObj(JctIndex).JTank.LiquidElevationFt(LiqLevelEnum.LiqLevelAll)
      Else
        ' Missing units or a NaN elevation fall back to 0 ft, so such a junction can still rank as
        ' highest when every other junction is below zero.
        If UnitsExist(JctObj(JctIndex).ElevationUnits) AndAlso Not Single.IsNaN(JctObj(JctIndex).Elevation) Then
          ElevationFt = JctObj(JctIndex).Elevation * Convert_To_Feet(JctObj(JctIndex).ElevationUnits)
        Else
          ElevationFt = 0.0F
        End If
      End If
      ' The elevation is stored in feet as computed, without rounding.
      JunctionsIn.Add(New DiagramJunction(JctObj(JctIndex).Number, ElevationFt))
    Next

    For PipeIndex As Integer = 1 To MaxPipeIndex
      If ExcludeClosedPipes Then
        ' A pipe counts as open only when PipeClosedBy is null or empty.
        If String.IsNullOrEmpty(PipeObj(PipeIndex).PipeClosedBy) Then
          PipesIn.Add(New DiagramPipe(PipeObj(PipeIndex).Number, PipeObj(PipeIndex).LengthTotalFeet,
                      PipeObj(PipeIndex).UpstreamJctLabel, PipeObj(PipeIndex).DownstreamJctLabel))
        End If
      Else
        PipesIn.Add(New DiagramPipe(PipeObj(PipeIndex).Number, PipeObj(PipeIndex).LengthTotalFeet,
                    PipeObj(PipeIndex).UpstreamJctLabel, PipeObj(PipeIndex).DownstreamJctLabel))
      End If
    Next
  End Sub

  'ForcesPipeTagA should be less than ForcesPipeTagB.
  Private Sub GetCurrentConnectionsPlusExtraPipeSectionNodes(ByRef JunctionsIn As List(Of DiagramJunction), ByRef PipesIn As List(Of DiagramPipe),
                                                             ByVal ForcesPipeTagA As Integer, ByVal ForcesPipeAUpToSectionLength As Single,
                                                             ByVal ForcesPipeTagB As Integer, ByVal ForcesPipeBUpToSectionLength As Single)

    JunctionsIn.Clear()
    PipesIn.Clear()

    For JctIndex As Integer = 1 To MaxJctIndex
      Dim ElevationFt As Single

      If JctObj(JctIndex).JctType = JunctionType.Tank Then
        ElevationFt = JctObj(JctIndex).JTank.LiquidElevationFt(LiqLevelEnum.LiqLevelAll)
      Else
        If UnitsExist(JctObj(JctIndex).ElevationUnits) AndAlso Not Single.IsNaN(JctObj(JctIndex).Elevation) Then
          ElevationFt = JctObj(JctIndex).Elevation * Convert_To_Feet(JctObj(JctIndex).ElevationUnits)
        Else
          ElevationFt = 0.0F
        End If
      End If
      JunctionsIn.Add(New DiagramJunction(JctObj(JctIndex).Number, ElevationFt))
    Next

    ' The two cut points get junction numbers Integer.MinValue and Integer.MaxValue, which never
    ' equal -1, the solver's marker for no vertex. They are added after all real junctions, so
    ' this list is not in plain junction order.
    Dim JctSectionA = New DiagramJunction(Integer.MinValue, 0)
    Dim JctSectionB = New DiagramJunction(Integer.MaxValue, 0)
    JunctionsIn.Add(JctSectionA)
    JunctionsIn.Add(JctSectionB)

    For PipeIndex As Integer = 1 To MaxPipeIndex
      ' Example: a 100 ft pipe 12 cut at 30 ft becomes pipe 12, 30 ft, from its upstream junction
      ' to the MinValue junction, and pipe MinValue, 70 ft, from there to the downstream junction.
      ' The section that keeps the real number is always the upstream one and is added first, so
      ' GetPipeByTag on the real number finds it.
      If PipeObj(PipeIndex).Number = ForcesPipeTagA Then  'Need to add 2 pipes in place of one AND 2 junctions in place of 0.
        Dim PipeSectionA As New DiagramPipe(PipeObj(PipeIndex).Number, ForcesPipeAUpToSectionLength,
                    PipeObj(PipeIndex).UpstreamJctLabel, JctSectionA.Number)
        Dim PipeSectionB As New DiagramPipe(Integer.MinValue, PipeObj(PipeIndex).LengthTotalFeet - ForcesPipeAUpToSectionLength,
                    JctSectionA.Number, PipeObj(PipeIndex).DownstreamJctLabel)
        PipesIn.Add(PipeSectionA)
        PipesIn.Add(PipeSectionB)
      ElseIf PipeObj(PipeIndex).Number = ForcesPipeTagB Then  'Need to add 2 pipes in place of one AND 2 junctions in place of 0.
        Dim PipeSectionA As New DiagramPipe(PipeObj(PipeIndex).Number, ForcesPipeBUpToSectionLength,
                    PipeObj(PipeIndex).UpstreamJctLabel, JctSectionB.Number)
        Dim PipeSectionB As New DiagramPipe(Integer.MaxValue, PipeObj(PipeIndex).LengthTotalFeet - ForcesPipeBUpToSectionLength,
                    JctSectionB.Number, PipeObj(PipeIndex).DownstreamJctLabel)
        PipesIn.Add(PipeSectionA)
        PipesIn.Add(PipeSectionB)
      Else
        PipesIn.Add(New DiagramPipe(PipeObj(PipeIndex).Number, PipeObj(PipeIndex).LengthTotalFeet,
                    PipeObj(PipeIndex).UpstreamJctLabel, PipeObj(PipeIndex).DownstreamJctLabel))
      End If
    Next
  End Sub

  ''' <summary>
  ''' Returns True when the given lists differ from the stored Junctions and Pipes, and False when
  ''' they match. Elements are compared by position, so both lists must come from the same builder
  ''' in the same order. Pipe numbers are not compared: only end junctions, plus length or elevation
  ''' when asked.
  ''' </summary>
  Private Function AreDiagramsIdentical(ByRef JunctionsIn As List(Of DiagramJunction), ByRef PipesIn As List(Of DiagramPipe),
                                        Optional ByVal CheckLengths As Boolean = False,
                                        Optional ByVal CheckElevations As Boolean = False) As Boolean
    Dim I As Integer

    'Two diagrams cannot be identical if they have different numbers of junctions and/or pipes.
    If JunctionsIn.Count <> Junctions.Count Or PipesIn.Count <> Pipes.Count Then Return True

    'Both diagrams should be in order by junction and pipe number, since GetCurrentConnections uses a FOR loop from 1 to MaxIndex.
    For I = 0 To Junctions.Count - 1
      ' Elevations are compared exactly in feet when CheckElevations is set.
      If Junctions(I).Number <> JunctionsIn(I).Number Or
        (CheckElevations AndAlso Junctions(I).Elevation <> JunctionsIn(I).Elevation) Then Return True
    Next

    For I = 0 To Pipes.Count - 1
      If Pipes(I).StartNode <> PipesIn(I).StartNode Or
        Pipes(I).EndNode <> PipesIn(I).EndNode Or
        (CheckLengths AndAlso Pipes(I).Length <> PipesIn(I).Length) Then Return True
    Next

    Return False
  End Function

  ''' <summary>
  ''' Returns True when the live model differs from the diagram built last. The stored diagram is
  ''' not updated here, so repeated calls keep comparing against the same snapshot.
  ''' </summary>
  Friend Function DidConnectionsChange(Optional ByVal ExcludeClosedPipes As Boolean = False,
                                       Optional ByVal CheckLengths As Boolean = False, Optional ByVal CheckElevations As Boolean = False) As Boolean
    Dim CurrentJunctions As New List(Of DiagramJunction)
    Dim CurrentPipes As New List(Of DiagramPipe)
    GetCurrentConnections(CurrentJunctions, CurrentPipes, ExcludeClosedPipes)

    Return AreDiagramsIdentical(CurrentJunctions, CurrentPipes, CheckLengths, CheckElevations)
  End Function

  Friend Function GetShortestPathFromSourceToDestination(ByVal SourceJctTag As Integer, ByVal DestJctTag As Integer, Optional ByVal ExcludeClosedPipes As Boolean = False) As List(Of Integer)
    ' Each call rebuilds from the live model, and SetDiagram clears the cached tables, so a query
    ' never uses connections or solutions from an earlier network.
    GetCurrentConnections(Junctions, Pipes, ExcludeClosedPipes)
    ShortestPaths.SetDiagram(Me)
    ShortestPaths.SolveShortestPathsFromSource(SourceJctTag)
    Return ShortestPaths.GetShortestPathFromSourceToDestination(SourceJctTag, DestJctTag)
  End Function

  Friend Function GetShortestPathFromSourceToHighestElevConnectedJct(ByVal SourceJctTag As Integer, Optional ByVal ExcludeClosedPipes As Boolean = False) As List(Of Integer)
    GetCurrentConnections(Junctions, Pipes, ExcludeClosedPipes)
    ShortestPaths.SetDiagram(Me)
    ShortestPaths.SolveShortestPathsFromSource(SourceJctTag)
    Return ShortestPaths.GetShortestPathFromSourceToHighestElevationConnectedJct(SourceJctTag)
  End Function

  Friend Function GetShortestPathFromSourcePipeToDestinationPipe_Forces(ByVal SourcePipeTag As Integer, ByVal SourceLengthFtToSection As Single,
                                                                        ByVal DestPipeTag As Integer, ByVal DestLengthFtToSection As Single) As Tuple(Of List(Of Integer), List(Of Integer))
    Dim ShortestPathPipes As New List(Of Integer)
    Dim ShortestPathJunctions As New List(Of Integer)

    ' When both points lie in the same pipe, the route is that pipe alone, with its upstream then
    ' its downstream junction, whatever the two section lengths are. No graph is built.
    If SourcePipeTag = DestPipeTag Then
      ShortestPathPipes.Add(SourcePipeTag)
      ShortestPathJunctions.Add(JctObj(PipeObj(PipeIndexFromTag(SourcePipeTag)).JctIndexAtPipeEnd(PipeEndEnum.UpstreamEnd)).Number)
      ShortestPathJunctions.Add(JctObj(PipeObj(PipeIndexFromTag(SourcePipeTag)).JctIndexAtPipeEnd(PipeEndEnum.DownstreamEnd)).Number)
      Return Tuple.Create(ShortestPathJunctions, ShortestPathPipes)
    End If

    ' This replaces the instance's Junctions and Pipes with the split diagram. Until the next
    ' rebuild, DidConnectionsChange sees two extra junctions and two extra pipes and reports a
    ' change.
    GetCurrentConnectionsPlusExtraPipeSectionNodes(Junctions, Pipes, SourcePipeTag, SourceLengthFtToSection, DestPipeTag, DestLengthFtToSection)
    ShortestPaths.SetDiagram(Me)
    Dim SourcePipeSectionAtoB As DiagramPipe = GetPipeByTag(Integer.MinValue)
    Dim DestPipeSectionBtoC As DiagramPipe = GetPipeByTag(Integer.MaxValue)

    ' Both sentinel sections exist only when both pipe tags were found. Otherwise both returned
    ' lists are empty.
    If Not SourcePipeSectionAtoB Is Nothing AndAlso Not DestPipeSectionBtoC Is Nothing Then
      ShortestPaths.SolveShortestPathsFromSourceDirectionless(Integer.MinValue)
      ShortestPathPipes = ShortestPaths.GetShortestPathFromSourceToDestinationDirectionless(Integer.MinValue, Integer.MaxValue)

      If ShortestPathPipes.Count > 0 Then
        ' The path names the cut sections by sentinel tags. Each sentinel is replaced by the real
        ' pipe tag at the same position, so callers see every pipe by its own number. IndexOf and
        ' Remove both act on the first occurrence, so the position is kept.
        Dim SourcePipeSectionIndex As Integer = ShortestPathPipes.IndexOf(Integer.MinValue)
        If Not SourcePipeSectionIndex < 0 Then
          ShortestPathPipes.Remove(Integer.MinValue)
          ShortestPathPipes.Insert(SourcePipeSectionIndex, SourcePipeTag)
        End If
        Dim DestPipeSectionIndex As Integer = ShortestPathPipes.IndexOf(Integer.MaxValue)
        If Not DestPipeSectionIndex < 0 Then
          ShortestPathPipes.Remove(Integer.MaxValue)
          ShortestPathPipes.Insert(DestPipeSectionIndex, DestPipeTag)
        End If
      End If
    End If

    'Now take the list of shortest path pipes and make the list of junctions.
    For Each PipeTag As Integer In ShortestPathPipes
      ' Junctions are gathered in path order from the ends of each pipe, each listed once.
      Dim Pipe As DiagramPipe = GetPipeByTag(PipeTag)

      'Add start and end nodes of the pipe to the junction list unless already included.
      If Not ShortestPathJunctions.Contains(Pipe.StartNode) Then ShortestPathJunctions.Add(Pipe.StartNode)
      If Not ShortestPathJunctions.Contains(Pipe.EndNode) Then ShortestPathJunctions.Add(Pipe.EndNode)

      'A single pipe is represented by two pipe sections, which are represented by Integer.MinValue and Integer.MaxValue in the Diagram.
      'If the source pipe is part of the shortest path then we keep only the section that is part of the path, and strike section A from matrices.
      'We add the upstream junction of Section A to the list of nodes if not already present, if A is nondirectional.
      If Pipe.Number = SourcePipeTag Then
        ' The pipe found above by its real tag is the upstream section, ending at the
        ' Integer.MinValue cut-point junction. This swaps that sentinel in the junction list for
        ' the downstream end of the other section, at the same position, so the list holds both
        ' real ends of the pipe. Example: pipe 12 from junction 3 to 4 gives 3, MinValue, which
        ' becomes 3, 4.
        Dim PipeSection As DiagramPipe = GetPipeByTag(Integer.MinValue)
        Dim Index As Integer = ShortestPathJunctions.IndexOf(Integer.MinValue)
        If Not Index < 0 Then
          ShortestPathJunctions.Remove(Integer.MinValue)
          If Not ShortestPathJunctions.Contains(PipeSection.EndNode) Then ShortestPathJunctions.Insert(Index, PipeSection.EndNode)
        End If
      End If

      'We keep only the section that is closer to the shortest path, and strike section B from matrices.
      'We add the downstream junction of Section B to the list of nodes if not already present, if B is nondirectional.
      If Pipe.Number = DestPipeTag Then
        ' Same swap for the destination pipe: the Integer.MaxValue cut point is replaced by the
        ' real downstream junction of the pipe.
        Dim PipeSection As DiagramPipe = GetPipeByTag(Integer.MaxValue)
        Dim Index As Integer = ShortestPathJunctions.IndexOf(Integer.MaxValue)
        If Not Index < 0 Then
          ShortestPathJunctions.Remove(Integer.MaxValue)
          If Not ShortestPathJunctions.Contains(PipeSection.EndNode) Then ShortestPathJunctions.Insert(Index, PipeSection.EndNode)
        End If
      End If
    Next

    Return Tuple.Create(ShortestPathJunctions, ShortestPathPipes)

  End Function

  Friend Function GetPipeNumberFromStartAndEndNodes(ByVal StartNode As Integer, ByVal EndNode As Integer) As Integer
    Dim Pipes As New List(Of Integer)

    'Find the candidate pipes.
    For Each Pipe As DiagramPipe In Me.Pipes
      If Pipe.NodePairRefersToThisPipe(StartNode, EndNode) Then
        Pipes.Add(Pipe.Number)
      End If
    Next

    'If there is more than one candidate pipe, use the shortest one.
    If Pipes.Count > 1 Then
      ' Parallel pipes are ranked by the model's full LengthTotalFeet, not DiagramPipe.Length, so
      ' a cut pipe counts at its whole length. Strict > keeps the earliest candidate on a tie. If
      ' no candidate has an index above 0, the key stays 0 and the method returns -1.
      Dim ShortestPipe As New KeyValuePair(Of Integer, Single)(0, Single.MaxValue)

      For Each PipeTag As Integer In Pipes
        Dim PipeIndex As Integer = PipeIndexFromTag(PipeTag)

        If PipeIndex > 0 Then
          If ShortestPipe.Value > PipeObj(PipeIndex).LengthTotalFeet Then
            ShortestPipe = New KeyValuePair(Of Integer, Single)(PipeTag, PipeObj(PipeIndex).LengthTotalFeet)
          End If
        End If
      Next

      If ShortestPipe.Key > 0 Then Return ShortestPipe.Key
    End If

    'If there is one pipe, return that one.
    If Pipes.Count = 1 Then Return Pipes(0)
    Return -1
  End Function

  'Directionless version checks both orders of start and end nodes.
  Friend Function GetPipeNumberFromStartAndEndNodesDirectionless(ByVal NodeA As Integer, ByVal NodeB As Integer) As Integer
    Dim Pipes As New List(Of Integer)

    'Find the candidate pipes.
    For Each Pipe As DiagramPipe In Me.Pipes
      If Pipe.NodePairRefersToThisPipe(NodeA, NodeB) Then
        Pipes.Add(Pipe.Number)
      ElseIf Pipe.NodePairRefersToThisPipe(NodeB, NodeA) Then
        Pipes.Add(Pipe.Number)
      End If
    Next

    'If there is more than one candidate pipe, use the shortest one.
    If Pipes.Count > 1 Then
      ' Same choice rule as the directed version, with a pipe counted as a candidate in either
      ' direction.
      Dim ShortestPipe As New KeyValuePair(Of Integer, Single)(0, Single.MaxValue)

      For Each PipeTag As Integer In Pipes
        Dim PipeIndex As Integer = PipeIndexFromTag(PipeTag)

        If PipeIndex > 0 Then
          If ShortestPipe.Value > PipeObj(PipeIndex).LengthTotalFeet Then
            ShortestPipe = New KeyValuePair(Of Integer, Single)(PipeTag, PipeObj(PipeIndex).LengthTotalFeet)
          End If
        End If
      Next

      If ShortestPipe.Key > 0 Then Return ShortestPipe.Key
    End If

    'If there is one pipe, return that one.
    If Pipes.Count = 1 Then Return Pipes(0)
    Return -1
  End Function

  Private Function GetPipeByTag(ByVal PipeTag As Integer) As DiagramPipe
    For Each Pipe As DiagramPipe In Pipes
      If Pipe.Number = PipeTag Then
        Return Pipe
      End If
    Next

    Return Nothing
  End Function

  Friend Function GetHighestElevationJctTag(Optional ByVal JctSubset As List(Of DiagramJunction) = Nothing) As Integer
    Dim JunctionList As List(Of DiagramJunction)

    If JctSubset Is Nothing Then
      JunctionList = Junctions
    Else
      JunctionList = JctSubset
    End If

    ' Strict > keeps the first junction when elevations are equal. An empty list returns -1.
    Dim HighestElevation As Single = Single.MinValue
    Dim HighestJct As Integer = -1

    For Each Junction As DiagramJunction In JunctionList
      If Junction.Elevation > HighestElevation Then
        HighestElevation = Junction.Elevation
        HighestJct = Junction.Number
      End If
    Next

    Return HighestJct
  End Function

  Friend Sub SelectShortestPathPipesFromSourceToDest(ByVal SourceJctTag As Integer, ByVal DestinationJctTag As Integer, Optional ByVal ExcludeClosedPipes As Boolean = False)
    ' Both the program's selection and the GoDiagram selection are cleared first, so only the
    ' route stays highlighted.
    SelectedObjs.ClearAllSelections()
    GlobalDeclarations.FORMWorkspace.DiagramWS.Selection.Clear()
    Dim ShortestPathPipes As List(Of Integer) = GetShortestPathFromSourceToDestination(SourceJctTag, DestinationJctTag, ExcludeClosedPipes)
    SelectPipes(ShortestPathPipes)
    SelectJunctions(ShortestPathPipes)
  End Sub

  Friend Sub SelectShortestPathFromSourceToHighestElevConnectedJct(ByVal SourceJctTag As Integer, Optional ByVal ExcludeClosedPipes As Boolean = False)
    SelectedObjs.ClearAllSelections()
    GlobalDeclarations.FORMWorkspace.DiagramWS.Selection.Clear()
    Dim ShortestPathPipes As List(Of Integer) = GetShortestPathFromSourceToHighestElevConnectedJct(SourceJctTag, ExcludeClosedPipes)
    SelectPipes(ShortestPathPipes)
    SelectJunctions(ShortestPathPipes)
  End Sub

  Private Sub SelectPipes(ByVal ShortestPathPipes As List(Of Integer))
    Dim PipeIndex As Integer

    For Each PipeTag As Integer In ShortestPathPipes
      PipeIndex = PipeIndexFromTag(PipeTag)
      SelectedObjs.AddSelectedPipe(PipeIndex)
      PipeObj(PipeIndex).Selected = True
      ShowPipeHandles(PipeIndex)
      GlobalDeclarations.FORMWorkspace.DiagramWS.Selection.Add(PipeObj(PipeIndex).GoPipe)
    Next

    FORMWorkspace.DiagramWS.Refresh()
  End Sub

  Private Sub SelectJunctions(ByVal ShortestPathPipes As List(Of Integer))
    Dim JctIndex As Integer

    For Each PipeTag As Integer In ShortestPathPipes
      Dim PipeIndex As Integer = PipeIndexFromTag(PipeTag)
      ' An index of 0 or below means that pipe end has no junction, and it is skipped.
      If PipeObj(PipeIndex).UpstreamJctIndex > 0 Then
        JctIndex = PipeObj(PipeIndex).UpstreamJctIndex
        SelectedObjs.AddSelectedJct(JctIndex)
        JctObj(JctIndex).Selected = True
        GlobalDeclarations.FORMWorkspace.DiagramWS.Selection.Add(JctObj(JctIndex).GoJunction)
      End If

      If PipeObj(PipeIndex).DownstreamJctIndex > 0 Then
        JctIndex = PipeObj(PipeIndex).DownstreamJctIndex
        SelectedObjs.AddSelectedJct(JctIndex)
        JctObj(JctIndex).Selected = True
        GlobalDeclarations.FORMWorkspace.DiagramWS.Selection.Add(JctObj(JctIndex).GoJunction)
      End If
    Next

    FORMWorkspace.DiagramWS.Refresh()
  End Sub

End Class

Friend Class ShortestPath
  'Dictionary keyed on source junction tag that references a 2nd dict keyed on node tag with a tuple as value, holding best path and parent junction.
  Private ShortestPathsFrom As New Dictionary(Of Integer, Dictionary(Of Integer, Tuple(Of Single, Integer)))
  Private Diagram As DirectedDiagram

  Friend Sub New(ByVal DiagramIn As DirectedDiagram)
    Diagram = DiagramIn
  End Sub

  Friend Sub SetDiagram(ByVal DiagramIn As DirectedDiagram)
    Diagram = DiagramIn
    ShortestPathsFrom = New Dictionary(Of Integer, Dictionary(Of Integer, Tuple(Of Single, Integer)))
  End Sub

  Friend Function ShortestPathsCalculatedForSource(ByVal SourceJctTag As Integer) As Boolean
    Return ShortestPathsFrom.ContainsKey(SourceJctTag)
  End Function

  Friend Sub SolveShortestPathsFromSource(ByVal SourceJunctionTag As Integer)
    Dim BestPaths As New Dictionary(Of Integer, Tuple(Of Single, Integer))
    Dim VertexList As New List(Of Integer)     'List of unvisited vertices.
    Dim SmallestVertex As Single

    'Initialize the best path to every node to be infinity.
    For Each Junction As DirectedDiagram.DiagramJunction In Diagram.Junctions
      If Junction.Number = SourceJunctionTag Then
        'Set the start node as zero.
        BestPaths.Add(Junction.Number, Tuple.Create(CommonNumbers.CSingle(0), -1))
        VertexList.Add(Junction.Number)
      Else
        BestPaths.Add(Junction.Number, Tuple.Create(Single.PositiveInfinity, -1))
        VertexList.Add(Junction.Number)
      End If
    Next

    'Solve for shortest path.
    Dim VertexToAttack As Integer = SourceJunctionTag

    ' -1 means no reachable unvisited vertex is left. Unreached vertices stay at infinity, and
    ' infinity is never less than SmallestVertex, so they are never picked and keep parent -1.
    ' Each visit scans every pipe, so the cost grows with junctions times pipes.
    Do While VertexToAttack <> -1
      'For the current vertex, if
      'there is an edge to a yet unvisited vertex, and
      'the path length to the current vertex + length of the edge we are traversing < best known path to the vertex we are aiming for
      'then set the new path of the vertex we are aiming for, to the current vertex, and keep track of the parent.
      For Each Pipe As DirectedDiagram.DiagramPipe In Diagram.Pipes
        If Pipe.StartNode = VertexToAttack And VertexList.Contains(Pipe.EndNode) Then
          ' Only pipes leaving the current vertex in their stated direction are relaxed, so a
          ' route never runs a pipe backwards. Parallel pipes between the same pair are all tried,
          ' and the shortest wins.
          If Pipe.Length + BestPaths(Pipe.StartNode).Item1 < BestPaths(Pipe.EndNode).Item1 Then BestPaths(Pipe.EndNode) = Tuple.Create(Pipe.Length + BestPaths(Pipe.StartNode).Item1, VertexToAttack)
        End If
      Next

      'Mark the current vertex visited by striking it from the vertex list.
      VertexList.Remove(VertexToAttack)

      'Then choose the smallest unvisited node to attack next.  Loop until there are no other nodes, or unvisited nodes
      'are inaccessible from the start node.
      SmallestVertex = Single.PositiveInfinity
      VertexToAttack = -1
      For Each Vertex As Integer In VertexList
        If BestPaths(Vertex).Item1 < SmallestVertex Then
          SmallestVertex = BestPaths(Vertex).Item1
          VertexToAttack = Vertex
        End If
      Next
    Loop

    ' Solving a source again replaces its earlier table.
    If ShortestPathsFrom.ContainsKey(SourceJunctionTag) Then ShortestPathsFrom.Remove(SourceJunctionTag)
    ShortestPathsFrom.Add(SourceJunctionTag, BestPaths)
  End Sub

  'Readies dictionaries as though all pipes are traveling from start to end.  Also considers pipes traveling from end to start, if user chooses not to exclude 
  'AFlo estimated closed pipes from the shortest path algorithm.
  Friend Sub SolveShortestPathsFromSourceDirectionless(ByVal SourceJunctionTag As Integer)
    Dim BestPaths As New Dictionary(Of Integer, Tuple(Of Single, Integer))
    Dim VertexList As New List(Of Integer)     'List of unvisited vertices.
    Dim SmallestVertex As Single

    ' Only positive tags and the Integer.MinValue cut point are solved. For any other source an
    ' empty table is stored, and a later lookup of a destination in that table throws
    ' KeyNotFoundException.
    If SourceJunctionTag > 0 Or SourceJunctionTag = Integer.MinValue Then

      'Initialize the best path to every node to be infinity.
      For Each Junction As DirectedDiagram.DiagramJunction In Diagram.Junctions
        If Junction.Number = SourceJunctionTag Then
          'Set the start node as zero.
          BestPaths.Add(Junction.Number, Tuple.Create(CommonNumbers.CSingle(0), -1))
          VertexList.Add(Junction.Number)
        Else
          BestPaths.Add(Junction.Number, Tuple.Create(Single.PositiveInfinity, -1))
          VertexList.Add(Junction.Number)
        End If
      Next

      'Solve for shortest path.
      Dim VertexToAttack As Integer = SourceJunctionTag

      Do While VertexToAttack <> -1
        'For the current vertex, if
        'there is an edge in either direction to a yet unvisited vertex, and
        'the path length to the current vertex + length of the edge we are traversing < best known path to the vertex we are aiming for
        'then set the new path of the vertex we are aiming for, to the current vertex, and keep track of the parent.
        For Each Pipe As DirectedDiagram.DiagramPipe In Diagram.Pipes
          If Pipe.StartNode = VertexToAttack And VertexList.Contains(Pipe.EndNode) Then
            If Pipe.Length + BestPaths(Pipe.StartNode).Item1 < BestPaths(Pipe.EndNode).Item1 Then BestPaths(Pipe.EndNode) = Tuple.Create(Pipe.Length + BestPaths(Pipe.StartNode).Item1, VertexToAttack)
          End If
          ' This second check lets a pipe be walked from end to start as well, at the same length
          ' either way.
          If Pipe.EndNode = VertexToAttack And VertexList.Contains(Pipe.StartNode) Then
            If Pipe.Length + BestPaths(Pipe.EndNode).Item1 < BestPaths(Pipe.StartNode).Item1 Then BestPaths(Pipe.StartNode) = Tuple.Create(Pipe.Length + BestPaths(Pipe.EndNode).Item1, VertexToAttack)
          End If
        Next

        'Mark the current vertex visited by striking it from the vertex list.
        VertexList.Remove(VertexToAttack)

        'Then choose the smallest unvisited node to attack next.  Loop until there are no other nodes, or unvisited nodes
        'are inaccessible from the start node.
        SmallestVertex = Single.PositiveInfinity
        VertexToAttack = -1
        For Each Vertex As Integer In VertexList
          If BestPaths(Vertex).Item1 < SmallestVertex Then
            SmallestVertex = BestPaths(Vertex).Item1
            VertexToAttack = Vertex
          End If
        Next
      Loop

    End If

    If ShortestPathsFrom.ContainsKey(SourceJunctionTag) Then ShortestPathsFrom.Remove(SourceJunctionTag)
    ShortestPathsFrom.Add(SourceJunctionTag, BestPaths)
  End Sub

  Friend Function GetShortestPathFromSourceToDestination(ByVal SourceJctTag As Integer, ByVal DestinationJctTag As Integer) As List(Of Integer)
    ' SourceJctTag must have been solved, and DestinationJctTag must be a key in its table, or the
    ' dictionary lookup throws KeyNotFoundException. When the source equals the destination, an
    ' empty list is returned.
    Dim ShortestPathPipes As New List(Of Integer)

    'If there is no path to the destination then return an empty list.
    If ShortestPathsFrom(SourceJctTag)(DestinationJctTag).Item1 <> Single.PositiveInfinity And SourceJctTag <> DestinationJctTag Then

      'Recursively insert pipes traveled to reach each pipe to the path pipe list.
      ShortestPathPipes = GetShortestPathFromSourceToDestination(SourceJctTag, ShortestPathsFrom(SourceJctTag)(DestinationJctTag).Item2)
      ' The recursion walks the parent chain back to the source, one level per pipe. Example:
      ' parents 5 to 3 to 1 give calls for 5, then 3, then 1, which returns empty. Pipes 1-3 and
      ' 3-5 are then appended in travel order.
      ShortestPathPipes.Add(Diagram.GetPipeNumberFromStartAndEndNodes(ShortestPathsFrom(SourceJctTag)(DestinationJctTag).Item2, DestinationJctTag))
    End If

    Return ShortestPathPipes
  End Function

  Friend Function GetShortestPathFromSourceToDestinationDirectionless(ByVal SourceJctTag As Integer, ByVal DestinationJctTag As Integer) As List(Of Integer)
    Dim ShortestPathPipes As New List(Of Integer)

    ' A tag of 0 returns an empty route without any dictionary lookup.
    If SourceJctTag = 0 Or DestinationJctTag = 0 Then Return ShortestPathPipes

    'If there is no path to the destination then return an empty list.
    If ShortestPathsFrom(SourceJctTag)(DestinationJctTag).Item1 <> Single.PositiveInfinity And SourceJctTag <> DestinationJctTag Then

      'Recursively insert pipes traveled to reach each pipe to the path pipe list.
      ShortestPathPipes = GetShortestPathFromSourceToDestinationDirectionless(SourceJctTag, ShortestPathsFrom(SourceJctTag)(DestinationJctTag).Item2)
      ShortestPathPipes.Add(Diagram.GetPipeNumberFromStartAndEndNodesDirectionless(ShortestPathsFrom(SourceJctTag)(DestinationJctTag).Item2, DestinationJctTag))
    End If

    Return ShortestPathPipes
  End Function

  Friend Function GetShortestPathFromSourceToHighestElevationConnectedJct(ByVal SourceJctTag As Integer) As List(Of Integer)
    Dim HighestJct As Integer = Diagram.GetHighestElevationJctTag()
    Dim ShortestPathPipes As List(Of Integer) = GetShortestPathFromSourceToDestination(SourceJctTag, HighestJct)

    'If there is no path to the highest junction, then try to find path to the next highest junction.
    If ShortestPathPipes.Count = 0 Then
      ' An empty path also comes back when the highest junction is the source itself, so the
      ' search moves on to the next highest junction reachable from it. Each miss drops one
      ' junction and tries again. If no junction is reachable, the result stays empty. Lookups use
      ' the table last solved for SourceJctTag.
      Dim JunctionListMinusHighest As New List(Of DirectedDiagram.DiagramJunction)
      For Each Junction As DirectedDiagram.DiagramJunction In Diagram.Junctions
        If Junction.Number <> HighestJct Then JunctionListMinusHighest.Add(Junction)
      Next

      Dim JunctionToRemove As DirectedDiagram.DiagramJunction
      Do While JunctionListMinusHighest.Count <> 0
        HighestJct = Diagram.GetHighestElevationJctTag(JunctionListMinusHighest)
        ShortestPathPipes = GetShortestPathFromSourceToDestination(SourceJctTag, HighestJct)
        If ShortestPathPipes.Count = 0 Then
          For Each Junction As DirectedDiagram.DiagramJunction In Diagram.Junctions
            If Junction.Number = HighestJct Then
              ' The subset holds the same objects as Diagram.Junctions, so Remove by reference
              ' finds the match.
              JunctionToRemove = Junction
              Exit For
            End If
          Next
          JunctionListMinusHighest.Remove(JunctionToRemove)
        Else
          Exit Do
        End If
      Loop
    End If

    Return ShortestPathPipes
  End Function

End Class
