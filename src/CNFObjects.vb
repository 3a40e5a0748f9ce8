''' <summary>
''' The components of one CAESAR II neutral file (CNF), as CNFObject items, the counterpart of
''' PCFObjects for PCF files. Each element record becomes one object running from its from-node
''' to its to-node: a Bend where the element carries bend data, a Reducer where it carries
''' reducer data, otherwise a Pipe. Node positions start at the coordinates the file lists (or
''' at the origin) and follow the element deltas, with Y up as in CAESAR II.
''' </summary>
Class CNFObjects
    Inherits List(Of CNFObject)

    ''' <summary>
    ''' 3D bounds after BoundsCalculate3DPoints; 2D bounds of the drawing points after
    ''' BoundsCalculate2DPoints.
    ''' </summary>
    Property MaxX As Single
    Property MaxY As Single
    Property MaxZ As Single
    Property MinX As Single
    Property MinY As Single
    Property MinZ As Single

    ''' <summary>
    ''' Reads the file. Errors on opening reach the caller, as with CaesarNeutralFile.
    ''' </summary>
    Public Sub New(ByVal filePath As String)
        Dim cnf As New CaesarNeutralFile(filePath)
        Dim positions As New Dictionary(Of Double, Double())

        For Each el As CaesarNeutralFile.CNFElement In cnf.Elements
            Dim fromPos() As Double = Nothing
            Dim toPos() As Double = Nothing
            If positions.TryGetValue(el.FromNode, fromPos) Then
                toPos = {fromPos(0) + el.DeltaX, fromPos(1) + el.DeltaY, fromPos(2) + el.DeltaZ}
            ElseIf positions.TryGetValue(el.ToNode, toPos) Then
                fromPos = {toPos(0) - el.DeltaX, toPos(1) - el.DeltaY, toPos(2) - el.DeltaZ}
            Else
                fromPos = ListedCoordinate(cnf, el.FromNode)
                toPos = {fromPos(0) + el.DeltaX, fromPos(1) + el.DeltaY, fromPos(2) + el.DeltaZ}
            End If
            If Not positions.ContainsKey(el.FromNode) Then positions.Add(el.FromNode, fromPos)
            If Not positions.ContainsKey(el.ToNode) Then positions.Add(el.ToNode, toPos)

            Dim objType As CNFObjectTypeEnum = CNFObjectTypeEnum.Pipe
            If el.BendIndex > 0 Then
                objType = CNFObjectTypeEnum.Bend
            ElseIf el.ReducerIndex > 0 Then
                objType = CNFObjectTypeEnum.Reducer
            End If

            Dim obj As New CNFObject(objType)
            With obj
                .CNFOriginalType = objType.ToString.ToUpper
                .CNFObjectIDFrom = CStr(el.FromNode)
                .CNFObjectIDTo = CStr(el.ToNode)
                .NodeNumberFROM = CStr(el.FromNode)
                .NodeNumberTO = CStr(el.ToNode)
                .X = CSng(el.DeltaX)
                .Y = CSng(el.DeltaY)
                .Z = CSng(el.DeltaZ)
                .Diameter = CSng(el.Diameter)
                .WallThickness = CSng(el.WallThickness)
                .InsulationThickness = CSng(el.InsulationThickness)
                .CorrosionAllowance = CSng(el.CorrosionAllowance)
                .PipeDensity = CSng(el.PipeDensity)
                .InsulationDensity = CSng(el.InsulationDensity)
                .FluidDensity = CSng(el.FluidDensity)
                .CNFPoints.Add(New CNFPoint("END-POINT", CSng(fromPos(0)), CSng(fromPos(1)), CSng(fromPos(2))))
                .CNFPoints.Add(New CNFPoint("END-POINT", CSng(toPos(0)), CSng(toPos(1)), CSng(toPos(2))))
                .PropertiesAdd("FROM-NODE", CStr(el.FromNode))
                .PropertiesAdd("TO-NODE", CStr(el.ToNode))
                .PropertiesAdd("DIAMETER", CStr(el.Diameter))
                .PropertiesAdd("WALL-THICKNESS", CStr(el.WallThickness))
            End With
            If Me.Count > 0 Then
                obj.PrevCNFObject = Me(Me.Count - 1)
                Me(Me.Count - 1).NextCNFObject = obj
            End If
            Me.Add(obj)
        Next
    End Sub

    ''' <summary>
    ''' The coordinate the file lists for a node (keyed by the rounded node number), or the
    ''' origin.
    ''' </summary>
    Private Shared Function ListedCoordinate(ByVal cnf As CaesarNeutralFile, ByVal node As Double) As Double()
        Dim c As CaesarNeutralFile.Coord = Nothing
        If cnf.Coords.TryGetValue(CInt(node), c) Then Return {c.X, c.Y, c.Z}
        Return {0, 0, 0}
    End Function

    ''' <summary>
    ''' Finds the 3D bounds and sets each point's Moved coordinates so the smallest X, Y and Z sit
    ''' at 64. On an empty list the bounds stay at their start values.
    ''' </summary>
    Friend Sub BoundsCalculate3DPoints()
        MaxX = Single.MinValue
        MaxY = Single.MinValue
        MaxZ = Single.MinValue
        MinX = Single.MaxValue
        MinY = Single.MaxValue
        MinZ = Single.MaxValue
        For Each obj As CNFObject In Me
            For Each p As CNFPoint In obj.CNFPoints
                If p.X > MaxX Then MaxX = p.X
                If p.Y > MaxY Then MaxY = p.Y
                If p.Z > MaxZ Then MaxZ = p.Z
                If p.X < MinX Then MinX = p.X
                If p.Y < MinY Then MinY = p.Y
                If p.Z < MinZ Then MinZ = p.Z
            Next
        Next
        For Each obj As CNFObject In Me
            For Each p As CNFPoint In obj.CNFPoints
                p.MovedX = p.X + (64 - MinX)
                p.MovedY = p.Y + (64 - MinY)
                p.MovedZ = p.Z + (64 - MinZ)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Projects every point onto the 2:1 isometric drawing used for PCF imports, with Y up:
    ''' screen Y grows downward, so higher points are drawn higher.
    ''' </summary>
    Friend Sub MakeCartesianPoints()
        For Each obj As CNFObject In Me
            For Each p As CNFPoint In obj.CNFPoints
                p.pointCartesian = New PointF(CSng(((p.X - p.Z) * 2) / Math.Sqrt(5)),
                                              CSng((p.X + p.Z) / Math.Sqrt(5) - p.Y))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Shifts the drawing points so the smallest X and Y sit at 64 and records their 2D bounds.
    ''' </summary>
    Friend Sub BoundsCalculate2DPoints()
        Dim lowX As Single = Single.MaxValue
        Dim lowY As Single = Single.MaxValue
        For Each obj As CNFObject In Me
            For Each p As CNFPoint In obj.CNFPoints
                If p.pointCartesian.X < lowX Then lowX = p.pointCartesian.X
                If p.pointCartesian.Y < lowY Then lowY = p.pointCartesian.Y
            Next
        Next
        If lowX = Single.MaxValue Then Exit Sub
        MaxX = Single.MinValue
        MaxY = Single.MinValue
        MinX = Single.MaxValue
        MinY = Single.MaxValue
        For Each obj As CNFObject In Me
            For Each p As CNFPoint In obj.CNFPoints
                p.pointCartesian = New PointF(p.pointCartesian.X + 64 - lowX, p.pointCartesian.Y + 64 - lowY)
                If p.pointCartesian.X > MaxX Then MaxX = p.pointCartesian.X
                If p.pointCartesian.Y > MaxY Then MaxY = p.pointCartesian.Y
                If p.pointCartesian.X < MinX Then MinX = p.pointCartesian.X
                If p.pointCartesian.Y < MinY Then MinY = p.pointCartesian.Y
            Next
        Next
    End Sub

End Class
