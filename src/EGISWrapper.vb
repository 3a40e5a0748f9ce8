Option Strict Off
Imports EGIS.ShapeFileLib
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Text

Friend Class EGISWrapper
#Region "EGIS Variables"
    ''' <summary>
    ''' Bounds stay NaN until ProcessShapeFile sees a point. The offsets are copied from them at the
    ''' end of that call.
    ''' </summary>
    Private _filePath As String
    Private _EGISFile As New EGIS.ShapeFileLib.ShapeFile
    Private _EGISFileEnumerator As EGIS.ShapeFileLib.ShapeFileEnumerator
    Private _shapeDataList As New List(Of ShapeData)
    Private _scaledShapeDataList As New List(Of ShapeData)
    Private _processZ As Boolean = False
    Private _noZValue As Double = Double.NaN
    Private _scalingFactor As Double = 1
    ''' <summary>
    ''' Grid and scale points are both 1 until ScalePipeLengths sets them, giving a scaling factor
    ''' of 1.
    ''' </summary>
    Private PrivUserGridPoints As Double = 1
    Private PrivUserScalePoints As Double = 1
    Private _scaledPipeLengths As List(Of Double) = Nothing

    Private PrivWorkspaceScalingFactor As Double = Double.NaN
    Private PrivXOffset As Double = Double.NaN
    Private PrivYOffset As Double = Double.NaN
    Private _selectedUnits As String = Nothing

    Private _smallestX As Double = Double.NaN
    Private _smallestY As Double = Double.NaN
    Private _smallestL As Double = Double.NaN
    Private PrivBiggestX As Double = Double.NaN
    Private PrivBiggestY As Double = Double.NaN
    Private PrivBiggestL As Double = Double.NaN

    Private PrivShapefileObjectType As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypeBoth
    Private PrivJunctionObjectType As GlobalDeclarations.JunctionTypeEnum = 0
    Private PrivTotalNumberOfPoints As Double = 0
    'Index of the selected label field for pipes
    Private SelectedLabelIndexPipes As Int32 = -1
    'Array for holding the selected friction choices
    Private FrictionArray(2) As Object
    'Dictionary used for holding length data index and units
    Private LengthDictionary As Dictionary(Of Int32, String) = Nothing
    'Dictionary used for holding inner diameter data index and units
    Private InnerDiameterDictionary As Dictionary(Of Int32, String) = Nothing

    Private SelectedLabelIndexJunctions As Int32 = -1
    Private ElevationDictionary As Dictionary(Of Int32, String) = Nothing
    'Dictionary used for holding assigned flow rate data index and units
    Private AssignedFlowRateDictionary As Dictionary(Of Int32, String) = Nothing
    'Dictionary used for holding bulk liquid elevation data index and units
    Private LiquidElevationDictionary As Dictionary(Of Int32, String) = Nothing

    'boolean used to determine if saved data is present
    Private SavedDataFlag As Boolean = False

    'boolean used to determine if file has been imported for the first time after setting up data
    Private FirstLoad As Boolean = True

    Public Property FilePath As String
        Get
            Return _filePath
        End Get
        Set(value As String)
            _filePath = value
        End Set
    End Property

    'Returns the total number of points contained within the shapefile
    Friend ReadOnly Property GetTotalNumberOfPoints() As Double
        Get
            Return PrivTotalNumberOfPoints
        End Get
    End Property

    Private ReadOnly Property CurrentShapeIndexFromFile As Object
        Get
            Return Me._EGISFileEnumerator.CurrentShapeIndex
        End Get
    End Property

#End Region
#Region "New Methods"
    'New method for files currently imported into Arrow
    Friend Sub New()

    End Sub
    'Overloaded new method that will process the file as it is imported
    Friend Sub New(ByVal FilePath As String)

        Me.FilePath = FilePath
        'Run the add file method
        LoadFile(Me.FilePath)

    End Sub
    Private Function LoadFile(FilePath As String) As Boolean

        ' Any load exception is swallowed and reported only by the return value. The constructor
        ' does not check it.
        Try
            'load the EGIS shapefile
            Me._EGISFile.LoadFromFile(FilePath)
            'get the enumerator for the EGIS shapefile
            Me._EGISFileEnumerator = Me._EGISFile.GetShapeFileEnumerator
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
#End Region
#Region "Getters/Setters"
    Friend Property ShapeFileObjectType As ComponentData.objtypesEnum
        Get
            Return PrivShapefileObjectType
        End Get
        Set(value As ComponentData.objtypesEnum)
            PrivShapefileObjectType = value
        End Set
    End Property

    Friend Property JunctionObjectType As GlobalDeclarations.JunctionTypeEnum
        Get
            Return PrivJunctionObjectType
        End Get
        Set(value As GlobalDeclarations.JunctionTypeEnum)
            PrivJunctionObjectType = value
        End Set
    End Property

    ''' <summary>
    ''' NaN until ProcessShapeFile has found at least one point.
    ''' </summary>
    Friend ReadOnly Property XOffset As Double
        Get
            Return PrivXOffset
        End Get
    End Property

    Friend ReadOnly Property YOffset As Double
        Get
            Return PrivYOffset
        End Get
    End Property
#End Region
#Region "EGIS Methods"
    'Main method for processing EGIS shapefiles
    Friend Function ProcessShapeFile(ByRef FailMessage As String, ByRef CautionMessage As String) As Boolean

        Select Case Me._EGISFile.ShapeType
            Case ShapeType.PolyLine
                _processZ = False
                Me.ShapeFileObjectType = ComponentData.objtypesEnum.objtypePipe
            Case ShapeType.PolyLineM
                _processZ = False
                Me.ShapeFileObjectType = ComponentData.objtypesEnum.objtypePipe
                CautionMessage = "This file uses a PolyLineM shape type. PolyLineM files will be processed as PolyLine. This will drop the ""M"" data for this file."
            Case ShapeType.PolyLineZ
                _processZ = False
                Me.ShapeFileObjectType = ComponentData.objtypesEnum.objtypePipe
                CautionMessage = "This file uses a PolyLineZ shape type. PolyLineZ files will be processed as PolyLine. This will drop the ""Z"" data for this file."
            Case ShapeType.Point, ShapeType.MultiPoint
                _processZ = False
                PrivShapefileObjectType = ComponentData.objtypesEnum.objtypeJct
                PrivJunctionObjectType = GlobalDeclarations.JunctionTypeEnum.BRANCH
            Case ShapeType.PointM
                _processZ = False
                PrivShapefileObjectType = ComponentData.objtypesEnum.objtypeJct
                PrivJunctionObjectType = GlobalDeclarations.JunctionTypeEnum.BRANCH
                CautionMessage = "This file uses a PointM shape type. PointM files will be processed as Point. This will drop the ""M"" data for this file."
            Case ShapeType.PointZ
                _processZ = False
                PrivShapefileObjectType = ComponentData.objtypesEnum.objtypeJct
                PrivJunctionObjectType = GlobalDeclarations.JunctionTypeEnum.BRANCH
                CautionMessage = "This file uses a PointZ shape type. PointZ files will be processed as Point. This will drop the ""Z"" data for this file."
            Case ShapeType.MultiPointZ
                _processZ = False
                PrivShapefileObjectType = ComponentData.objtypesEnum.objtypeJct
                PrivJunctionObjectType = GlobalDeclarations.JunctionTypeEnum.BRANCH
                CautionMessage = "This file uses a MultiPointZ shape type. MultiPointZ files will be processed as Point. This will drop the ""Z"" data for this file."
            ' MultiPointM and every other unlisted type end up here. FailMessage is set and
            ' nothing is read.
            Case Else  ' Catches the rest of the files that are not supported
                _processZ = False
                FailMessage = "This file uses an unsupported shape type. Shape types that are supported are PolyLine, PolyLineM, Point, PointM, and MultiPoint. The shape type for this file is " & Me._EGISFile.ShapeType.ToString & ". "
                Return False
        End Select

        ' Create a new DbfReader
        Me._EGISFile.RenderSettings = New RenderSettings(Me._EGISFile.FilePath.ToString, "", New Font("Tahoma", 12))
        Dim Reader As DbfReader = Me._EGISFile.RenderSettings.DbfReader
        Dim NumberOfFields As Integer = Reader.GetFieldNames().Length

        ' list of columns
        Dim Fields As New List(Of String)
        ' Add columns
        For Each FieldName As String In Reader.GetFieldNames()
            Fields.Add(FieldName)
        Next

        ' Add metadata fields
        Dim Row As List(Of String)
        ' A fresh enumerator starts at the first shape, whatever LoadFile created earlier.
        Me._EGISFileEnumerator = Me._EGISFile.GetShapeFileEnumerator()
        While Me._EGISFileEnumerator.MoveNext()

            Row = New List(Of String)
            ' Values are read by the shape's index, so each Row lines up with the Fields names in
            ' column order.
            For Each Value As String In Reader.GetFields(Me._EGISFileEnumerator.CurrentShapeIndex)
                Row.Add(Value)
            Next

            Dim TestShapeData As New ShapeData(Fields, Row, Me.GetShapeTypeFromFile, Me._EGISFileEnumerator.CurrentShapeIndex)

            For Each shape As EGIS.ShapeFileLib.PointD() In Me.GetPointsFromShapeFile
                ' Point numbering restarts at zero for each part.
                Dim PointNumber As Integer = 0
                For Each point As PointD In shape
                    'have to convert the X and Y from long to double to avoid overflow errors
                    'had to move the EGIS file to a module level so it is not disposed all the time

                    ' Add the X value to the current point data record
                    If Double.IsNaN(Me._smallestX) And Double.IsNaN(Me._smallestY) Then
                        'These are the assigned values for the first iteration
                        Me._smallestX = point.X
                        Me._smallestY = point.Y
                    End If
                    'Now we are on round two
                    If point.X < Me._smallestX Then
                        Me._smallestX = point.X
                    End If
                    If point.Y < Me._smallestY Then
                        Me._smallestY = point.Y
                    End If
                    ' The maximum is seeded the same way as the minimum.
                    If Double.IsNaN(Me.PrivBiggestX) And Double.IsNaN(Me.PrivBiggestY) Then
                        'These are the assigned values for the first iteration
                        Me.PrivBiggestX = point.X
                        Me.PrivBiggestY = point.Y
                    End If
                    'Now we are on round two
                    If point.X > Me.PrivBiggestX Then
                        Me.PrivBiggestX = point.X
                    End If
                    If point.Y > Me.PrivBiggestY Then
                        Me.PrivBiggestY = point.Y
                    End If

                    ' Z is always NaN because no shape type here sets _processZ to True.
                    TestShapeData.AddPoint(PointNumber, point.X, point.Y, Double.NaN)
                    PointNumber += 1
                    ' This counts every point of every part across all shapes, and it keeps
                    ' growing on repeated calls.
                    Me.PrivTotalNumberOfPoints += 1
                Next
                ' AddPart closes the part just filled, so the next part's points go into a new
                ' entry.
                TestShapeData.AddPart()
            Next

            ' Shapes are appended. Calling this again adds the same shapes a second time.
            Me._shapeDataList.Add(TestShapeData)
        End While
        ' The offsets are the smallest X and the biggest Y of the bounds. Both stay NaN when the
        ' file holds no points.
        Me.PrivXOffset = Me.SmallestX
        Me.PrivYOffset = Me.BiggestY
        Return True
    End Function


    Private ReadOnly Property GetShapeTypeFromFile() As EGIS.ShapeFileLib.ShapeType
        Get
            Return Me._EGISFile.ShapeType
        End Get
    End Property

    Private ReadOnly Property GetPointsFromShapeFile() As ReadOnlyCollection(Of PointD())
        Get
            Return Me._EGISFileEnumerator.Current
        End Get
    End Property

    Private ReadOnly Property GetZPointsFromShapeFile() As ReadOnlyCollection(Of Double())
        Get
            Return Me._EGISFileEnumerator.GetCurrentZValues
        End Get
    End Property

    Friend ReadOnly Property GetShapes() As List(Of ShapeData)
        Get
            ' This returns the internal list itself, so changes made by the caller change this
            ' wrapper's shapes.
            Return Me._shapeDataList
        End Get
    End Property

    Friend ReadOnly Property ScalingFactor As Double
        Get
            Return Me._scalingFactor
        End Get
    End Property

    Friend ReadOnly Property UserGridPoints As Double
        Get
            Return PrivUserGridPoints
        End Get
    End Property

    Friend ReadOnly Property UserScalePoints As Double
        Get
            Return PrivUserScalePoints
        End Get
    End Property

    Friend ReadOnly Property SmallestX As Double
        Get
            Return Me._smallestX
        End Get
    End Property

    Friend ReadOnly Property SmallestY As Double
        Get
            Return Me._smallestY
        End Get
    End Property

    Friend ReadOnly Property SmallestL As Double
        Get
            Return Me._smallestL
        End Get
    End Property

    Friend ReadOnly Property BiggestX As Double
        Get
            Return Me.PrivBiggestX
        End Get
    End Property

    Friend ReadOnly Property BiggestY As Double
        Get
            Return Me.PrivBiggestY
        End Get
    End Property

    Friend ReadOnly Property BiggestL As Double
        Get
            Return Me.PrivBiggestL
        End Get
    End Property

#End Region
#Region "Scaling Methods"
    'Method used to get workspace scale
    Friend ReadOnly Property WorkspaceScalingFactor As Double
        Get
            Return PrivWorkspaceScalingFactor
        End Get
    End Property
    Friend Function GetWorkspaceScale() As Boolean
        'Variable used to hold the smallest delta x
        Dim SmallestDeltaX As Double = Double.MaxValue
        'Variable used to hold the smallest delta y
        Dim SmallestDeltaY As Double = Double.MaxValue

        'Start a progress bar form
        Dim Progress As New General_ProgressBar_Form With {
            .StartPosition = FormStartPosition.CenterParent}

        'Counter
        Dim ShapeCounter As Integer = 0
        'List of points to get number of lines
        Dim FlattenedPoints As New List(Of FlattenedGISData)

        'Get string builder
        Dim Builder As StringBuilder

        'Create a temporary set of points
        For Each Shapes As ShapeData In Me._shapeDataList
            For Each KeyValuePair In Shapes.GetParts
                Dim PartNumber As Int32 = KeyValuePair.Key
                Dim PointList As List(Of PointData) = KeyValuePair.Value
                ' Each part is reduced to its first and last point, so only end-to-end spans count
                ' toward the smallest delta, not the segments between them. Every part must hold
                ' at least one point, or PointList(0) throws.
                FlattenedPoints.Add(New FlattenedGISData(ShapeCounter, PartNumber, 0, CDbl(PointList(0).GetX), CDbl(PointList(0).GetY), PointList.Count - 1, CDbl(PointList(PointList.Count - 1).GetX), CDbl(PointList(PointList.Count - 1).GetY)))
            Next
            ShapeCounter += 1
        Next
        'Update the progress bar
        If Not FlattenedPoints.Count < 1000 Then
            Progress.SetUpProgressBarForm("Loading GIS Files...", "Loading and Verifying GIS Files...", 100, False)
            Progress.Show()
            ' Pending messages are processed so the progress form can draw before the long loop
            ' starts.
            Application.DoEvents()
        End If
        ' The CSV dump is built only when EXE_Mode is False. Rows are written only for spans under
        ' 32 in both directions.
        If EXE_Mode = False Then
            Builder = New StringBuilder
            Builder.AppendLine("X1,Y1,X2,Y2, Delta X, Delta Y, " & "Shape Index 1, Part Index 1, Point Index 1, " & "Shape Index 2, Part Index 2, Point Index 2")
        End If

        Dim i As Integer
        For i = 0 To FlattenedPoints.Count - 1
            Dim t As FlattenedGISData = FlattenedPoints.Item(i)

            'get shape, part, point index
            Dim ShapeNumber As Integer = t.ShapeNumber
            Dim PartNumber As Integer = t.PartNumber
            Dim x1 As Double = t.StartX
            Dim y1 As Double = t.StartY
            Dim x2 As Double = t.EndX
            Dim y2 As Double = t.EndY

            Dim delta_x As Double = Math.Abs(x1 - x2)
            Dim delta_y As Double = Math.Abs(y1 - y2)

            'If x1 = x2 and y1 = y2, they are the same and we want to drop the point
            If x1 = x2 And y1 = y2 Then
                'We assume that a value of zero means there is no overlap and that the 
                'smallest delta can't be zero
            Else
                'The points are not the same
                If EXE_Mode = False Then
                    Dim converter As New System.ComponentModel.DoubleConverter
                    Dim strx1 As String = converter.ConvertToString(x1)
                    Dim stry1 As String = converter.ConvertToString(y1)
                    Dim strx2 As String = converter.ConvertToString(x2)
                    Dim stry2 As String = converter.ConvertToString(y2)
                    Dim str_deltax As String = converter.ConvertToString(delta_x)
                    Dim str_deltay As String = converter.ConvertToString(delta_y)

                    'Write x,y points and the length of the line
                    If (delta_x < 32 And delta_y < 32) Then
                        Builder.AppendLine(strx1 & "," & stry1 & "," &
                                       strx2 & "," & stry2 & "," &
                                       str_deltax & "," & str_deltay & "," &
                                       FlattenedPoints(i).ShapeNumber &
                                       "," & FlattenedPoints(i).PartNumber &
                                       "," & FlattenedPoints(i).PointNumberStart &
                                       "," & FlattenedPoints(i).ShapeNumber &
                                       "," & FlattenedPoints(i).PartNumber &
                                       "," & FlattenedPoints(i).PointNumberEnd)

                    End If
                End If
                'We need to capture the smallest x1, y1 for each segment

                If delta_x < SmallestDeltaX And delta_y < SmallestDeltaY Then
                    SmallestDeltaX = delta_x
                    SmallestDeltaY = delta_y
                    'Check to see if deltas == 0 => treat length like deltas == grid scale
                    If SmallestDeltaX = 0 Then
                        SmallestDeltaX = SmallestDeltaY
                    ElseIf SmallestDeltaY = 0 Then
                        SmallestDeltaY = SmallestDeltaX
                    End If
                End If

            End If

            If Not FlattenedPoints.Count < 1000 Then
                ' The percentage is floating division, e.g. part 500 of 2000 gives 25.
                Progress.UpdateProgressBar((i / FlattenedPoints.Count) * 100)
            End If

        Next
        If EXE_Mode = False Then
            Dim st As String = Builder.ToString
            WriteDebugLineToFile(st, 0, "Conflicting Points for FenriRix.txt", 8, 0, True)
        End If

        FlattenedPoints = Nothing

        'Update the progress bar
        Progress.Close()
        Progress = Nothing

        'Calculate the smallest length
        'Since the smallest length is along the horizon, we need to convert it

        If CalculateWorkspaceScaleFactor(SmallestDeltaX, SmallestDeltaY) Then
            ' CalculateWorkspaceScaleFactor always returns True, so this function always returns
            ' True.
            Return True
        Else
            Return False
        End If
    End Function

    Friend Function CalculateWorkspaceScaleFactor(SmallestDeltaX As Double, SmallestDeltaY As Double, Optional ByRef ErrorMessage As String = "") As Boolean
        Dim SmallestGridScaleFactor As Int32
        Dim NewScaleAchieved As Boolean = False
        'Set the scale factor to 8, 32, or 64 depending on the grid size set in workspace preferences
        Select Case ComponentData.WorkspacePref.GridSizeIndex
            Case 1
                SmallestGridScaleFactor = 8
            Case 2
                SmallestGridScaleFactor = 32
            Case 3
                SmallestGridScaleFactor = 64
        End Select

        'Variables used to hold max x and y values in both negative and positive direction
        Dim MaxX As Double = Math.Abs(Me.BiggestX)
        Dim MaxY As Double = Math.Abs(Me.BiggestY)
        Dim MinX As Double = Math.Abs(Me.SmallestX)
        Dim MinY As Double = Math.Abs(Me.SmallestY)
        Dim TotalX As Single = CSng(BiggestX - SmallestX)
        Dim TotalY As Single = CSng(Me.BiggestY - Me.SmallestY)

        Select Case True
            'Between both min and max, both are larger than 2e9
            Case (MaxX > 2e9 And MaxY > 2e9 And MinX > 2e9 And MinY > 2e9)
                ' All four bounds exceed 2e9, so the larger extent is fitted into 2e9, e.g. TotalX
                ' 5e9 and TotalY 3e9 give 2e9 / 5e9 = 0.4. TotalX and TotalY are Single, so they
                ' carry only about seven significant digits.
                If TotalX > TotalY Then
                    Me.PrivWorkspaceScalingFactor = 2.0E+9F / TotalX
                Else
                    Me.PrivWorkspaceScalingFactor = 2.0E+9F / TotalY
                End If
            'If distance from min to max in both x and y are larger than 2e9
            Case (MaxX > 2e9 And MaxY > 2e9)
                If MaxX > MaxY Then
                    Me.PrivWorkspaceScalingFactor = 2.0e9 / MaxX
                Else
                    Me.PrivWorkspaceScalingFactor = 2.0e9 / MaxY
                End If
            'If distance from min to max in both x and y -- min in x is larger than 2e9, in min y is larger than 2e9
            Case (MinX > 2e9 And MinY > 2e9)
                If MinX > MinY Then
                    Me.PrivWorkspaceScalingFactor = 2.0e9 / MinX
                Else
                    Me.PrivWorkspaceScalingFactor = 2.0e9 / MinY
                End If
            'Distance from min to max in x is larger than 2e9
            Case MaxX > 2e9
                Me.PrivWorkspaceScalingFactor = 2.0e9 / MaxX
            'Distance from min to max in y is larger than 2e9
            Case MaxY > 2e9
                Me.PrivWorkspaceScalingFactor = 2.0e9 / MaxY
            'Distance from min to max in x is larger than 2e9
            Case MinX > 2e9
                Me.PrivWorkspaceScalingFactor = 2.0e9 / MinX
            'Distance from min to max in y is larger than 2e9
            Case MinY > 2e9
                Me.PrivWorkspaceScalingFactor = 2.0e9 / MinY
            Case Else
                ' Both smallest deltas under the grid size: the factor maps the smaller delta onto
                ' one grid step, e.g. grid 32, dx 4, dy 10 gives 32 / 4 = 8. It is kept only if
                ' BiggestX and BiggestY, scaled and plus a 500 margin, stay under 2e9. Otherwise
                ' the grid steps down 64 to 32 to 8 and the loop tries again.
                While NewScaleAchieved = False
                    'Make sure @250% that this is decremented all of the time because this was shortened.
                    If SmallestDeltaX < SmallestGridScaleFactor And SmallestDeltaY < SmallestGridScaleFactor Then

                        'Check to see if deltas == 0 => treat length like deltas == grid scale
                        If SmallestDeltaX = 0 And SmallestDeltaY > 0 Then
                            SmallestDeltaX = SmallestDeltaY
                        ElseIf SmallestDeltaX > 0 And SmallestDeltaY = 0 Then
                            SmallestDeltaY = SmallestDeltaX
                        End If

                        If SmallestDeltaX < SmallestDeltaY Then
                            Me.PrivWorkspaceScalingFactor = SmallestGridScaleFactor / SmallestDeltaX
                            If (Me.PrivWorkspaceScalingFactor * BiggestX) + 500 < 2e9 And
                            (Me.PrivWorkspaceScalingFactor * BiggestY) + 500 < 2e9 Then
                                NewScaleAchieved = True
                            End If
                        Else
                            Me.PrivWorkspaceScalingFactor = SmallestGridScaleFactor / SmallestDeltaY
                            If (Me.PrivWorkspaceScalingFactor * BiggestX) + 500 < 2e9 And
                            (Me.PrivWorkspaceScalingFactor * BiggestY) + 500 < 2e9 Then
                                NewScaleAchieved = True
                            End If
                        End If
                        'If NewScaleAchieved is still False, then decrement the grid scale factor stair step style and try again
                    Else
                        'Find the largest length and then set the scaling factor to the largest length divided by 2e9
                        If SmallestDeltaX > SmallestDeltaY Then
                            Me.PrivWorkspaceScalingFactor = SmallestGridScaleFactor / SmallestDeltaX
                            NewScaleAchieved = True

                        Else
                            Me.PrivWorkspaceScalingFactor = SmallestGridScaleFactor / SmallestDeltaY
                            NewScaleAchieved = True

                        End If
                    End If
                    'Check to see if NewScaleAchieved = True
                    'U Update Grid Settings
                    If NewScaleAchieved = False Then
                        Select Case SmallestGridScaleFactor
                            Case 64
                                SmallestGridScaleFactor = 32
                                ' The grid preference is rewritten only while snap to grid is on.
                                ' The local grid size still steps down either way.
                                If ComponentData.WorkspacePref.SnapToGrid <> 0 Then 'Only update if snap to grid is on.
                                    ComponentData.WorkspacePref.GridSizeIndex = 2
                                End If
                            Case 32
                                SmallestGridScaleFactor = 8
                                If ComponentData.WorkspacePref.SnapToGrid <> 0 Then 'Only update if snap to grid is on.
                                    ComponentData.WorkspacePref.GridSizeIndex = 1
                                End If
                            ' At the smallest grid, the factor falls back to 2e9 over the largest
                            ' absolute bound, e.g. 4e9 gives 0.5, and snap to grid is switched
                            ' off. After this the loop always ends.
                            Case 8
                                'Only option left is grid size is 2.5, check for negatives first

                                If MaxX >= MaxY And MaxX >= MinX And MaxX >= MinY Then
                                    Me.PrivWorkspaceScalingFactor = 2.0e9 / MaxX
                                ElseIf MinX >= MaxX And MinX >= MaxY And MinX >= MinY Then
                                    Me.PrivWorkspaceScalingFactor = 2.0e9 / MinX
                                ElseIf MaxY >= MaxX And MaxY >= MinX And MaxY >= MinY Then
                                    Me.PrivWorkspaceScalingFactor = 2.0e9 / MaxY
                                ElseIf MinY >= MaxX And MinY >= MaxY And MinY >= MinX Then
                                    Me.PrivWorkspaceScalingFactor = 2.0e9 / MinY
                                End If
                                ComponentData.WorkspacePref.SnapToGrid = 0
                                NewScaleAchieved = True
                        End Select
                    End If
                End While
        End Select
        'Now that we have a new workspace scaling factor, verify it is not too large for the grids
        While Not NewScaleAchieved = True
            If SmallestDeltaX * PrivWorkspaceScalingFactor < SmallestGridScaleFactor And SmallestDeltaY * PrivWorkspaceScalingFactor < SmallestGridScaleFactor Then
                Select Case SmallestGridScaleFactor
                    Case 64
                        SmallestGridScaleFactor = 32
                        If ComponentData.WorkspacePref.SnapToGrid <> 0 Then 'Only update if snap to grid is on.

                            ComponentData.WorkspacePref.GridSizeIndex = 2
                        End If
                    Case 32
                        SmallestGridScaleFactor = 8
                        If ComponentData.WorkspacePref.SnapToGrid <> 0 Then 'Only update if snap to grid is on.
                            ComponentData.WorkspacePref.GridSizeIndex = 1
                        End If
                    Case 8
                        'Only option left is grid size is 2.5
                        ComponentData.WorkspacePref.SnapToGrid = 0
                        NewScaleAchieved = True
                End Select
            Else
                NewScaleAchieved = True
            End If
        End While

        ' The grid and snap preferences may have been changed above, and this call pushes them to
        ' the diagram.
        UpdateViewSettings(ComponentData.WorkspacePref, FORMWorkspace.DiagramWS, Nothing, True)
        Return True
    End Function

    'Reset app scale
    Friend Sub ScalePipeLengths(ByVal UserGridPoints As Double, ByVal UserScalePoints As Double)

        ' Each call replaces the list rather than adding to it.
        Me._scaledPipeLengths = New List(Of Double)

        Me.PrivUserGridPoints = UserGridPoints
        Me.PrivUserScalePoints = UserScalePoints
        ' Grid points per scale point, e.g. 10 grid points over 2 scale points gives 5, so a
        ' length of 50 becomes 10. A UserScalePoints of zero makes the factor Infinity, and every
        ' scaled length becomes 0.
        Me._scalingFactor = Me.PrivUserGridPoints / Me.PrivUserScalePoints

        For Each sd As ShapeData In Me._shapeDataList
            For Each ScaledPart As KeyValuePair(Of Integer, List(Of PointData)) In sd.GetParts
                Dim PartNumber As Integer = ScaledPart.Key
                Dim ScaledPartPointDataList As List(Of PointData) = ScaledPart.Value
                Dim CumulativeLength As Double = 0
                'If this was a user, we would be asigning the length to the lengths calculated
                'In this app, we are not calculating anything so it's ok to just compare these two values
                For Each ShapeDataSinglePoint As PointData In ScaledPartPointDataList
                    ' Zero lengths add nothing anyway, so skipping them does not change the sum.
                    If Not ShapeDataSinglePoint.GetL = 0 Then
                        'Compute new scaled length
                        CumulativeLength += (ShapeDataSinglePoint.GetL / Me._scalingFactor)
                    End If
                Next
                ' One length is stored per part, in shape then part order, so the list index
                ' follows the same order as GetParts.
                Me._scaledPipeLengths.Add(CumulativeLength)
                CumulativeLength = 0
            Next
        Next
    End Sub

    Friend ReadOnly Property GetScaledPipeLengths As List(Of Double)
        Get
            Return Me._scaledPipeLengths
        End Get
    End Property

    Friend Property SelectedUnits As String
        Get
            Return Me._selectedUnits
        End Get
        Set(value As String)
            Me._selectedUnits = value
        End Set
    End Property

    Friend Function GetScaledShapes() As List(Of ShapeData)
        Return _scaledShapeDataList
    End Function
#End Region
#Region "Pipe Methods"
    'Method used to simplify grabbing the choices made during setup
    'Sets up the array of friction methods for processing the shapefile
    Friend Sub SetFrictionChoices(ByVal DataIndex As Integer, ByVal MethodSelection As GlobalDeclarations.frictionModels, ByVal Units As String)
        ' Slot 0 holds the data index, slot 1 the friction model and slot 2 the units. All three
        ' stay Nothing until this is called.
        FrictionArray(0) = DataIndex
        FrictionArray(1) = MethodSelection
        FrictionArray(2) = Units
        SetSavedDataFlag()
    End Sub
    'Method used to get the data index from the user choices array
    Friend Function GetFrictionDataIndex() As Integer
        If Not FrictionArray(0) Is Nothing Then
            Return FrictionArray(0)
        Else : Return -1
        End If

    End Function
    'Method used to simplify grabbing the choices made during setup
    Friend Function GetFrictionMethodSelection() As Integer
        If Not FrictionArray(1) Is Nothing Then
            Return FrictionArray(1)
        Else : Return -1
        End If

    End Function
    'Method used to get the friction units from the user choices array
    Friend Function GetFrictionUnits() As String
        If Not FrictionArray(2) Is Nothing Then
            ' Under Option Strict Off, -1 is returned as the string "-1", the same marker the
            ' other setters treat as unset.
            Return FrictionArray(2)
        Else : Return -1
        End If

    End Function
    'Method used to simplify setting up the array of inner diameter method choices for processing the shapefile.
    Friend Sub SetInnerDiameter(ByVal DataIndex As Integer, ByVal Units As String)
        'if both the data index and units variables have values, load the dictionary
        If Not DataIndex = -1 And Not Units = "-1" Then
            Dim tempdictionary As New Dictionary(Of Int32, String)
            tempdictionary.Add(DataIndex, Units)
            Me.InnerDiameterDictionary = tempdictionary
        End If
        SetSavedDataFlag()
    End Sub
    'Method used to simplify grabbing the choices made during setup
    Friend Function GetInnerDiameterIndex() As Integer
        'Loop through the dictionary and return the data index
        Dim DataIndex As String = -1
        If InnerDiameterDictionary Is Nothing Then
            Return -1
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.InnerDiameterDictionary
                DataIndex = Pair.Key
            Next
            Return DataIndex
        End If
    End Function
    'Method used to simplify grabbing the choices made during setup
    Friend Function GetInnerDiameterUnits() As String
        'loop through the dictionary and return the units
        Dim Units As String = -1
        If InnerDiameterDictionary Is Nothing Then
            ' With no choice made, diameter falls back to the first preferred unit.
            Return ComponentData.ParameterData.PreferredUnits(0) 'We expect diameter to be in length
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.InnerDiameterDictionary
                Units = Pair.Value
            Next
            Return Units
        End If
    End Function

    'Method used to set the pipe data index vs label
    Friend Sub SetLabelIndex(ByVal DataIndex As Integer)
        ' With objtypeBoth neither label index changes, but the saved-data flag is still
        ' recomputed.
        Select Case PrivShapefileObjectType
            Case ComponentData.objtypesEnum.objtypePipe
                SelectedLabelIndexPipes = DataIndex
            Case ComponentData.objtypesEnum.objtypeJct
                SelectedLabelIndexJunctions = DataIndex
        End Select
        SetSavedDataFlag()
    End Sub
    'Method used to simplify setting up the array of length method choices for processing the shapefile.
    Friend Sub SetLengthChoices(ByVal DataIndex As Integer, ByVal Units As String)
        'if both the data index and units variables have values, load the dictionary
        If Not DataIndex = -1 And Not Units = "-1" Then
            Dim tempdictionary As New Dictionary(Of Int32, String)
            tempdictionary.Add(DataIndex, Units)
            Me.LengthDictionary = tempdictionary
        End If
        SetSavedDataFlag()
    End Sub

    'Method used to get the selected label index from the dictionaries
    Friend Function GetSelectedLabelIndex() As Integer
        ' Nothing is 0 for Int32, so objtypeBoth returns 0 here, not -1.
        Dim ReturnIndex As Int32 = Nothing
        Select Case PrivShapefileObjectType
            Case ComponentData.objtypesEnum.objtypePipe
                ReturnIndex = SelectedLabelIndexPipes
            Case ComponentData.objtypesEnum.objtypeJct
                ReturnIndex = SelectedLabelIndexJunctions
        End Select

        Return ReturnIndex
    End Function

    'Method used to set the pipe data index vs label
    Friend Sub SetSelectedLabelIndex(ByVal DataIndex As Integer)
        Select Case PrivShapefileObjectType
            Case ComponentData.objtypesEnum.objtypePipe
                SelectedLabelIndexPipes = DataIndex
            Case ComponentData.objtypesEnum.objtypeJct
                SelectedLabelIndexJunctions = DataIndex
        End Select
        SetSavedDataFlag()
    End Sub

    'Method used to simplify setting up the array of length method choices for processing the shapefile.
    Friend Sub SetLengthDictionary(ByVal DataIndex As Integer, ByVal Units As String)
        'if both the data index and units variables have values, load the dictionary
        If Not DataIndex = -1 And Not Units = "-1" Then
            Dim tempdictionary As New Dictionary(Of Int32, String)
            tempdictionary.Add(DataIndex, Units)
            Me.LengthDictionary = tempdictionary
        End If
        SetSavedDataFlag()
    End Sub
    'Method used to simplify grabbing the choices made during setup
    Friend Function GetLengthDataIndex() As Integer
        'Loop through the dictionary and return the data index
        Dim DataIndex As String = -1
        If Me.LengthDictionary Is Nothing Then
            Return -1
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.LengthDictionary
                DataIndex = Pair.Key
            Next
            Return DataIndex
        End If
    End Function
    'Method used to simplify grabbing the choices made during setup
    Friend Function GetLengthUnits() As String
        'loop through the dictionary and return the units
        Dim Units As String = -1
        If Me.LengthDictionary Is Nothing Then
            ' With no length choice, the units fall back to SelectedUnits, which stays Nothing
            ' until it is set.
            Return Me.SelectedUnits
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.LengthDictionary
                Units = Pair.Value
            Next
            Return Units
        End If
    End Function
#End Region
#Region "Junction Methods"
    'Method used to get an elevation data index from the elevation dictionary
    Friend Function GetElevationDataIndex() As Integer
        'Loop through the dictionary and return the data index
        Dim DataIndex As String = -1
        If Me.ElevationDictionary Is Nothing Then
            Return -1
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.ElevationDictionary
                DataIndex = Pair.Key
            Next
            Return DataIndex
        End If
    End Function

    'Method used to simplify grabbing the choices made during setup
    Friend Function GetElevationUnits() As String
        'loop through the dictionary and return the units
        Dim Units As String = -1
        If Me.ElevationDictionary Is Nothing Then
            Return ComponentData.ParameterData.PreferredUnits(0) 'Elevations
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.ElevationDictionary
                Units = Pair.Value
            Next
            Return Units
        End If
    End Function

    'Method used to simplify setting up the array of length method choices for processing the shapefile.
    Friend Sub SetElevationDictionary(ByVal DataIndex As Integer, ByVal Units As String)
        'if both the data index and units variables have values, load the dictionary
        If Not DataIndex = -1 And Not Units = "-1" Then
            Dim tempdictionary As New Dictionary(Of Int32, String)
            tempdictionary.Add(DataIndex, Units)
            Me.ElevationDictionary = tempdictionary
        End If
        SetSavedDataFlag()
    End Sub

    'Method used to simplify setting up the array of assigned flow rate method choices for processing the shapefile.
    Friend Sub SetAssignedFlowRateDictionary(ByVal DataIndex As Integer, ByVal Units As String)
        'if both the data index and units variables have values, load the dictionary
        If Not DataIndex = -1 And Not Units = "-1" Then
            Dim tempdictionary As New Dictionary(Of Int32, String)
            tempdictionary.Add(DataIndex, Units)
            Me.AssignedFlowRateDictionary = tempdictionary
        End If
        SetSavedDataFlag()
    End Sub
    'Method used to simplify grabbing the choices made during setup
    Friend Function GetAssignedFlowRateIndex() As Integer
        'Loop through the dictionary and return the data index
        Dim DataIndex As String = -1
        If Me.AssignedFlowRateDictionary Is Nothing Then
            Return -1
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.AssignedFlowRateDictionary
                DataIndex = Pair.Key
            Next
            Return DataIndex
        End If
    End Function

    'Method used to simplify grabbing the choices made during setup
    Friend Function GetAssignedFlowRateUnits() As String
        'loop through the dictionary and return the units
        Dim Units As String = -1
        If Me.AssignedFlowRateDictionary Is Nothing Then
            ' With no choice made, flow rate falls back to preferred unit 4.
            Return ComponentData.ParameterData.PreferredUnits(4) 'Flow rates
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.AssignedFlowRateDictionary
                Units = Pair.Value
            Next
            Return Units
        End If
    End Function
#End Region
#Region "Saved Data Methods"
    'Method used to return the value of SavedDataFlag 
    Friend Function HasSavedData() As Boolean
        Return SavedDataFlag
    End Function
    'Method used to set the value of SavedDataFlag 
    Private Sub SetSavedDataFlag()
        'Look for all values being unset for pipes and junctions
        If SelectedLabelIndexPipes = -1 And
            (FrictionArray(0) Is Nothing OrElse FrictionArray(0) = -1) And
            (FrictionArray(1) Is Nothing OrElse FrictionArray(1) = -1) And
            (FrictionArray(2) Is Nothing OrElse FrictionArray(2) = "-1") And
            LengthDictionary Is Nothing And InnerDiameterDictionary Is Nothing And
            SelectedLabelIndexJunctions = -1 And ElevationDictionary Is Nothing And LiquidElevationDictionary Is Nothing Then
            SavedDataFlag = False
        Else
            SavedDataFlag = True
        End If
    End Sub
#End Region
#Region "Junction Liquid Elevation Dictionary Methods"
    'Method used to simplify setting up the array of bulk liquid elevation choices for processing the shapefile.
    Friend Sub SetLiquidElevationDictionary(ByVal DataIndex As Integer, ByVal Units As String)
        'if both the data index and units variables have values, load the dictionary
        If Not DataIndex = -1 And Not Units = "-1" Then
            Dim tempdictionary As New Dictionary(Of Int32, String)
            tempdictionary.Add(DataIndex, Units)
            Me.LiquidElevationDictionary = tempdictionary
        End If
        SetSavedDataFlag()
    End Sub

    'Method used to simplify grabbing the choices made during setup
    Friend Function GetLiquidElevationIndex() As Integer
        'Loop through the dictionary and return the data index
        Dim DataIndex As String = -1
        If Me.LiquidElevationDictionary Is Nothing Then
            Return -1
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.LiquidElevationDictionary
                DataIndex = Pair.Key
            Next
            Return DataIndex
        End If
    End Function

    'Method used to simplify grabbing the choices made during setup
    Friend Function GetLiquidElevationUnits() As String
        'loop through the dictionary and return the units
        Dim Units As String = -1
        If Me.LiquidElevationDictionary Is Nothing Then
            Return ComponentData.ParameterData.PreferredUnits(0) 'Elevations
        Else
            For Each Pair As KeyValuePair(Of Int32, String) In Me.LiquidElevationDictionary
                Units = Pair.Value
            Next
            Return Units
        End If
    End Function

#End Region
#Region "First Load Setter and Getter"
    'Method used to set the flag that denotes that the file is being loaded for the first time after setup.
    Friend Sub SetFirstLoadFlag()
        ' Each call flips the flag rather than setting it, so two calls bring it back to where it
        ' started.
        If FirstLoad = True Then
            FirstLoad = False
        Else : FirstLoad = True
        End If

    End Sub

    'Function used to get the first load flag
    Friend ReadOnly Property IsFirstLoad As Boolean
        Get
            Return FirstLoad
        End Get
    End Property
#End Region

End Class
