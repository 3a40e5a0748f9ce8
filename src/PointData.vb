''' <summary>
''' Holds one immutable point: its number, x, y and z coordinates, and a length l fixed at
''' construction. ShapeData.AddPoint sets l to 0 for point 0 and otherwise to a value derived from
''' the x and y offsets from the previous point. The number and coordinates are returned typed as
''' Object, while l is returned as Double.
''' </summary>
Friend Class PointData

    Private ReadOnly _pointNumber As Integer
    Private ReadOnly _x As Double
    Private ReadOnly _y As Double
    Private ReadOnly _z As Double
    Private ReadOnly _l As Double


    Friend Sub New(pointNumber As Integer, x As Double, y As Double, z As Double, l As Double)
        _pointNumber = pointNumber
        _x = x
        _y = y
        _z = z
        _l = l
    End Sub

    Friend ReadOnly Property GetpointNumber As Object
        Get
            Return _pointNumber
        End Get
    End Property

    Friend ReadOnly Property GetX As Object
        Get
            Return _x
        End Get
    End Property

    Friend ReadOnly Property GetY As Object
        Get
            Return _y
        End Get
    End Property

    Friend ReadOnly Property GetZ As Object
        Get
            Return _z
        End Get
    End Property

    Friend ReadOnly Property GetL As Double
        Get
            Return _l
        End Get
    End Property

End Class
