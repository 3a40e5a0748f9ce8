''' <summary>
''' One point of a PCF (piping component file) component: its name (END-POINT, CENTRE-POINT,
''' BRANCH1-POINT, ...), its 3D coordinates with Z up, the nominal bore given on its line and
''' the 2D drawing position worked out by PCFObjects.MakeCartesianPoints. Points sort by X, then
''' Y, then Z, which is the order the centre-point dictionaries rely on.
''' </summary>
Class PCFPoint
    Implements IComparable(Of PCFPoint)

    ''' <summary>
    ''' Largest difference in each coordinate for which CompareToClose still treats two points as
    ''' the same.
    ''' </summary>
    Friend Const CloseTolerance As Single = 0.1F

    Friend Property PointName As String
    Friend Property X As Single
    Friend Property Y As Single
    Friend Property Z As Single
    Friend Property NominalDiameter As Single
    ''' <summary>
    ''' Text shown with the point, e.g. the node names it joins.
    ''' </summary>
    Friend Property DisplayInfo As String
    Friend Property pointCartesian As Drawing.PointF
    ''' <summary>
    ''' Set on a point where two joined pipes meet in a straight line, so the point is not used
    ''' as a bend of the combined pipe.
    ''' </summary>
    Friend Property DoNotUseAsSegment As Boolean = False

    Sub New(ByVal sPointName As String, ByVal xVal As Single, ByVal yVal As Single, ByVal zVal As Single, ByVal nominalDia As Single, ByVal text As String)
        PointName = sPointName
        X = xVal
        Y = yVal
        Z = zVal
        NominalDiameter = nominalDia
        DisplayInfo = text
        Elevation = zVal
    End Sub

    ''' <summary>
    ''' PCF coordinates have Z up, so the elevation starts as Z; the pipe layout may set it from
    ''' another axis.
    ''' </summary>
    Friend Property Elevation As Single

    ''' <summary>
    ''' A new point with the same coordinates, bore, text and 2D position under a new name.
    ''' </summary>
    Friend Function Copy(ByVal newName As String) As PCFPoint
        Dim p As New PCFPoint(newName, X, Y, Z, NominalDiameter, DisplayInfo)
        p.pointCartesian = pointCartesian
        p.Elevation = Elevation
        p.DoNotUseAsSegment = DoNotUseAsSegment
        Return p
    End Function

    ''' <summary>
    ''' Exact comparison by X, then Y, then Z. 0 means the same location.
    ''' </summary>
    Public Function CompareTo(ByVal other As PCFPoint) As Integer Implements IComparable(Of PCFPoint).CompareTo
        If other Is Nothing Then Return 1
        Dim c As Integer = X.CompareTo(other.X)
        If c <> 0 Then Return c
        c = Y.CompareTo(other.Y)
        If c <> 0 Then Return c
        Return Z.CompareTo(other.Z)
    End Function

    ''' <summary>
    ''' Like CompareTo, but coordinates within CloseTolerance count as equal, so points written
    ''' with rounding differences still join.
    ''' </summary>
    Friend Function CompareToClose(ByVal other As PCFPoint) As Integer
        If other Is Nothing Then Return 1
        If Math.Abs(X - other.X) > CloseTolerance Then Return X.CompareTo(other.X)
        If Math.Abs(Y - other.Y) > CloseTolerance Then Return Y.CompareTo(other.Y)
        If Math.Abs(Z - other.Z) > CloseTolerance Then Return Z.CompareTo(other.Z)
        Return 0
    End Function

End Class
