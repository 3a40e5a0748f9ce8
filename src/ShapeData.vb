''' <summary>
''' Builds one shape record from its attribute field names and values, its shape type and index, and
''' its points grouped into parts. The constructor copies the given name and value lists into new
''' lists. Callers add a part's points with AddPoint and then call AddPart, which stores the current
''' point list under the next part key (0, 1, 2…) and starts an empty list. Points added after the
''' last AddPart never reach GetParts. AddPoint reads the entry at index pointNumber-1 of the
''' current list, so numbering must restart at 0 for each part and run without gaps. For (0,0) then
''' (3,4), the squared x and y differences sum to 25, and that sum goes to CommonNumbers.Sqrt; z
''' plays no part.
''' </summary>
Friend Class ShapeData

    Private ReadOnly _fieldNames As List(Of String)
    Private ReadOnly _fieldData As List(Of String)
    Private ReadOnly _shapeType As EGIS.ShapeFileLib.ShapeType
    Private ReadOnly _shapeIndex As Integer

    Private ReadOnly _partList As Dictionary(Of Integer, List(Of PointData))
    Private _partIndex As Integer
    Private _pointList As List(Of PointData)

    Friend Sub New(fieldNames As List(Of String), fieldData As List(Of String), shapeType As EGIS.ShapeFileLib.ShapeType, shapeIndex As Integer)
        _fieldNames = New List(Of String)
        For Each value In fieldNames
            _fieldNames.Add(value)
        Next

        _fieldData = New List(Of String)
        For Each Value In fieldData
            _fieldData.Add(Value)
        Next

        _shapeType = shapeType
        _shapeIndex = shapeIndex
        _partList = New Dictionary(Of Integer, List(Of PointData))
        _partIndex = 0
        _pointList = New List(Of PointData)
    End Sub

    Friend Sub AddPoint(pointNumber As Integer, x As Double, y As Double, z As Double)
        Select Case pointNumber
            Case 0
                _pointList.Add(New PointData(pointNumber, x, y, z, 0))
            Case Else
                Dim xTemp As Object = ((x - _pointList(pointNumber - 1).GetX) ^ 2 + (y - _pointList(pointNumber - 1).GetY) ^ 2)
                Dim l As Double = CommonNumbers.Sqrt(xTemp)
                _pointList.Add(New PointData(pointNumber, x, y, z, l))
        End Select
    End Sub

    Friend Sub AddPart()
        _partList.Add(_partIndex, _pointList)
        _partIndex += 1
        _pointList = New List(Of PointData)
    End Sub


    Friend ReadOnly Property GetParts As Dictionary(Of Integer, List(Of PointData))
        Get
            Return _partList
        End Get
    End Property

    Friend ReadOnly Property GetFieldNames As List(Of String)
        Get
            Return _fieldNames
        End Get
    End Property

    Friend ReadOnly Property GetFieldData As List(Of String)
        Get
            Return _fieldData
        End Get
    End Property

    Friend ReadOnly Property GetShapeIndex As Integer
        Get
            Return _shapeIndex
        End Get
    End Property

    Friend ReadOnly Property GetShapeType As EGIS.ShapeFileLib.ShapeType
        Get
            Return _shapeType
        End Get
    End Property

End Class
