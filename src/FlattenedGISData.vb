''' <summary>
''' Holds one start-to-end point pair within a shape part, tagged with the shape number, part number
''' and both point numbers, and filled in entirely by its constructor.
''' </summary>
Friend Class FlattenedGISData
    ''' <summary>
    ''' The -999 defaults on the index properties are overwritten by the constructor.
    ''' </summary>
    Friend Property ShapeNumber As Integer = -999
    Friend Property PartNumber As Integer = -999
    Friend Property PointNumberStart As Integer = -999
    Friend Property PointNumberEnd As Integer = -999
    ''' <summary>
    ''' NaN marks a coordinate that has not been assigned.
    ''' </summary>
    Friend Property StartX As Double = Double.NaN
    Friend Property StartY As Double = Double.NaN
    Friend Property EndX As Double = Double.NaN
    Friend Property EndY As Double = Double.NaN

    ''' <summary>
    ''' Arguments are grouped per point: start number, X and Y, then end number, X and Y.
    ''' </summary>
    Friend Sub New(ShapeNumberIn As Integer, PartNumberIn As Integer, PointNumberStartIn As Integer,
                   StartPointX As Double, StartPointY As Double,
                   PointNumberEndIn As Integer, EndPointX As Double, EndPointY As Double)

        ShapeNumber = ShapeNumberIn
        PartNumber = PartNumberIn
        PointNumberStart = PointNumberStartIn
        PointNumberEnd = PointNumberEndIn
        StartX = StartPointX
        StartY = StartPointY
        EndX = EndPointX
        EndY = EndPointY

    End Sub
End Class
