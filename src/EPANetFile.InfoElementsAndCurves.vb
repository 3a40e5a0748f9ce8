' Holds the elements of a pipe network model in growable one-based arrays and builds pump and
' volume curves from raw datasets. Each Add method grows its array by one with ReDim Preserve and
' fills the new last slot, so slot 0 of every array stays empty and the loops run from 1. Curve
' export keeps only data points whose X and Y both pass a flag threshold and stores them as x–y
' pairs; CorrectSinglePointCurves then doubles the lone pair of any one-point curve. AdjustPumps
' and AdjustValves need junctions, coordinates, pipes and the pumps or valves loaded first. They
' fold two coincident end junctions into the pump or valve by re-pointing pipe ends and removing
' those junctions and their coordinates. Read-only properties hand out the arrays, the shared time
' and option objects, and the coordinate extents.
Partial Class EPANetFile

    Partial Friend Class EPA_Info

        ''' <summary>
        ''' Element arrays start with a single slot that no Add method fills, so stored elements
        ''' occupy indices 1 to Length - 1 and callers must skip index 0.
        ''' </summary>
        Private jcts(0) As EPA_Jct
        Private pipes(0) As EPA_Pipe
        Private coord(0) As EPA_Coordinate
        Private pumps(0) As EPA_Pump
        Private reservoirs(0) As EPA_Reservoir
        Private tanks(0) As EPA_Tank
        Private valves(0) As EPA_Valve
        Private emitters(0) As EPA_Emitter
        Private curves(0) As EPA_Curve
        Private vertices(0) As EPA_Vertex
        Private labels(0) As EPA_Label
        ''' <summary>
        ''' Exposed directly as Friend and also through GetCommonJcts, which returns this same
        ''' array.
        ''' </summary>
        Friend allJcts(0) As EPA_CommonJct
        Friend timeInfo As New EPA_TimeInfo
        Friend options As New EPA_Options
        Friend ScalingFactor As Single = 1

        ''' <summary>
        ''' The first vertex lands at index 1 because of the empty slot 0; NumberIn is kept as
        ''' given, so several vertices may share one number, which UpdateVertices matches on.
        ''' </summary>
        Public Sub AddVertex(ByVal NumberIn As Integer, ByVal XIn As Double, ByVal YIn As Double)
            ReDim Preserve vertices(vertices.Length)
            vertices(vertices.Length - 1) = New EPA_Vertex
            vertices(vertices.Length - 1).setVertex(NumberIn, XIn, YIn)
        End Sub
        ''' <summary>
        ''' i is an array index, not a vertex number; index 0 holds Nothing and would throw a
        ''' NullReferenceException.
        ''' </summary>
        Public Sub SetVertexNumberOnly(i As Integer, newNumber As Integer)
            vertices(i).Number = newNumber
        End Sub
        Public Sub SetVertex(ByVal i As Integer, ByVal XIn As Double, ByVal YIn As Double)
            ' The existing Number is passed back into setVertex, so only X and Y change.
            vertices(i).setVertex(vertices(i).Number, XIn, YIn)
        End Sub
        ''' <summary>
        ''' Renumbers every vertex whose Number equals oldNumber; the Nothing check skips slot 0,
        ''' and when nothing matches all vertices are left unchanged.
        ''' </summary>
        Public Sub UpdateVertices(oldNumber As Integer, newNumber As Integer)
            For Each v In vertices
                If (Not v Is Nothing) Then
                    If v.Number = oldNumber Then v.Number = newNumber
                End If
            Next
        End Sub

        Public Sub AddCoord(ByVal Number As Integer, ByVal xIn As Double, ByVal yIn As Double,
                            Optional ByVal NameIn As String = "")
            Dim i As Integer
            ReDim Preserve coord(coord.Length)
            coord(coord.Length - 1) = New EPA_Coordinate
            ' The scan stops at Length - 2, so the new point is compared only with earlier
            ' coordinates. An exact X and Y match moves it 4 units right and the scan goes on with
            ' the moved value. With stored (10,5) then (14,5), a new (10,5) becomes (18,5). With
            ' the stored order reversed it becomes (14,5), because entries already passed are not
            ' compared again.
            For i = 1 To coord.Length - 2
                If xIn = coord(i).X And yIn = coord(i).Y Then
                    xIn = xIn + 4
                End If
            Next i
            coord(coord.Length - 1).setCoord(Number, xIn, yIn, NameIn)
        End Sub
        Public Sub AddPump(ByVal Number As Integer, ByVal startNode As Integer, ByVal endNode As Integer,
                           Optional ByVal CurveID As String = "", Optional ByVal NameIn As String = "",
                           Optional ByVal StartNodeNameIn As String = "",
                           Optional ByVal EndNodeNameIn As String = "")
            ' AdjustPumps later looks up junctions by StartNodeNameIn and EndNodeNameIn, so these
            ' names must equal junction NameInFile values for the pump to be merged.
            ReDim Preserve pumps(pumps.Length)
            pumps(pumps.Length - 1) = New EPA_Pump
            pumps(pumps.Length - 1).setPump(Number, startNode, endNode, CurveID, NameIn, StartNodeNameIn,
                                            EndNodeNameIn)
        End Sub
        Public Sub AddReservoir(ByVal NumberIn As Integer, ByVal HeadIn As Double,
                                Optional ByVal HeadPatternIn As Integer = 0, Optional ByVal NameIn As String = "")
            ReDim Preserve reservoirs(reservoirs.Length)
            reservoirs(reservoirs.Length - 1) = New EPA_Reservoir
            reservoirs(reservoirs.Length - 1).setReservoir(NumberIn, HeadIn, HeadPatternIn, NameIn)
        End Sub
        Public Sub AddTank(ByVal NumberIn As Integer, ByVal BottomIn As Double, ByVal InitIn As Double,
                           ByVal MinWIn As Double, ByVal MaxWIn As Double, ByVal DiameterIn As Double,
                           ByVal MinVolIn As Double,
                           Optional ByVal CurveID As String = "", Optional ByVal NameIn As String = "")
            ReDim Preserve tanks(tanks.Length)
            tanks(tanks.Length - 1) = New EPA_Tank
            tanks(tanks.Length - 1).setTank(NumberIn, BottomIn, InitIn, MinWIn, MaxWIn, DiameterIn, MinVolIn, CurveID,
                                            NameIn)
        End Sub
        ''' <summary>
        ''' ValveTypeIn defaults to FCV when omitted; as with pumps, the node names are what
        ''' AdjustValves uses to find the end junctions.
        ''' </summary>
        Public Sub AddValve(ByVal NumberIn As Integer, ByVal StartIn As Integer, ByVal EndIn As Integer,
                            ByVal DiameterIn As Double, ByVal ValveSettingIn As Double,
                            Optional ByVal ValveTypeIn As EPA_ValveTypes = EPA_ValveTypes.FCV,
                            Optional ByVal NameIn As String = "", Optional ByVal StartNodeNameIn As String = "",
                            Optional ByVal EndNodeNameIn As String = "")
            ReDim Preserve valves(valves.Length)
            valves(valves.Length - 1) = New EPA_Valve
            valves(valves.Length - 1).setValve(NumberIn, StartIn, EndIn, DiameterIn, ValveSettingIn, ValveTypeIn,
                                               NameIn, StartNodeNameIn, EndNodeNameIn)
        End Sub
        Public Sub AddEmitter(ByVal NumberIn As Integer, ByVal FlowIn As Double)
            ReDim Preserve emitters(emitters.Length)
            emitters(emitters.Length - 1) = New EPA_Emitter
            emitters(emitters.Length - 1).setEmitter(NumberIn, FlowIn)
        End Sub
        Public Sub AddLabel(ByVal XIn As Double, ByVal YIn As Double, ByVal TextIn As String)
            ReDim Preserve labels(labels.Length)
            labels(labels.Length - 1) = New EPA_Label
            labels(labels.Length - 1).setLabel(XIn, YIn, TextIn)
        End Sub

        Public Sub SetTimeInfo(ByVal DurationIn As String, ByVal HydroStepIn As String, ByVal QualStepIn As String,
                               ByVal PattStepIn As String, ByVal PattStartIn As String, ByVal ReportStepIn As String,
                               ByVal ReportStartIn As String, ByVal ClockStartIn As String,
                               Optional ByVal StatisticIn As String = "None")
            ' The time values are passed on as strings without parsing; StatisticIn defaults to
            ' "None".
            timeInfo.setTime(DurationIn, HydroStepIn, QualStepIn, PattStepIn, PattStartIn, ReportStepIn, ReportStartIn,
                             ClockStartIn,
                             StatisticIn)
        End Sub
        Public Sub SetOptions(ByVal UnitsIn As String, ByVal HeadLossModelIn As String, ByVal SysSpecGravIn As Single,
                              ByVal SysViscosityIn As Single, ByVal TrialsIn As Integer, ByVal AccuracyIn As Double,
                              ByVal CheckFrequencyIn As Integer, ByVal MaxCheckIn As Integer,
                              ByVal DampLimitIn As Integer, ByVal ActionIfUnbalancedIn As String,
                              ByVal PatternIn As Integer, ByVal DemandMultIn As Single, ByVal EmitterExpIn As Single,
                              ByVal QualityIn As String, ByVal DiffusivityIn As Single, ByVal ToleranceIn As Double)
            ' Unlike the Add methods, this overwrites the single shared options object in place
            ' instead of growing an array.
            options.setOptions(UnitsIn, HeadLossModelIn, SysSpecGravIn, SysViscosityIn, TrialsIn, AccuracyIn,
                               CheckFrequencyIn, MaxCheckIn, DampLimitIn, ActionIfUnbalancedIn, PatternIn, DemandMultIn,
                               EmitterExpIn, QualityIn, DiffusivityIn, ToleranceIn)
        End Sub

        ''' <summary>
        ''' Writes into an existing coordinate without the duplicate-position shift that AddCoord
        ''' applies; index must be 1 to Length - 1, because slot 0 is Nothing.
        ''' </summary>
        Public Sub SetCoord(ByVal index As Integer, ByVal XIn As Double, ByVal YIn As Double)
            coord(index).X = XIn
            coord(index).Y = YIn
        End Sub

        ''' <summary>
        ''' Appends a PUMP curve of FLOW against HEAD from dataset datasetIndex of
        ''' ComponentData.RawDataManager, using X and the first Y series. Values are stored as read,
        ''' with no unit conversion, unlike AddVolCurveExport.
        ''' </summary>
        Public Sub AddPumpCurveExport(ByVal datasetIndex As Integer, ByVal curveID As String)
            'Export curve data to input file
            Dim i As Integer
            Dim k = 1
            Dim x As Double
            Dim xSpecial As Boolean
            Dim ySet As Double
            Dim ySpecial As Boolean
            ReDim Preserve curves(curves.Length)
            curves(curves.Length - 1) = New EPA_Curve
            curves(curves.Length - 1).CurveID = curveID
            curves(curves.Length - 1).Type = "PUMP"
            curves(curves.Length - 1).XType = "FLOW"
            curves(curves.Length - 1).YType = "HEAD"
            xSpecial = False
            ySpecial = False
            Dim u As String = ComponentData.RawDataManager(datasetIndex).YUnits(1)
            For i = 1 To ComponentData.RawDataManager(datasetIndex).NumDataPoints
                x = ComponentData.RawDataManager(datasetIndex).XValue(i)
                ySet = ComponentData.RawDataManager(datasetIndex).YValue(i, 1)
                ' A point is kept only when both X and Y are strictly greater than the value from
                ' GetSpecialOutputFlags(0, True); a point that fails either test is dropped, not
                ' clamped.
                xSpecial = (x > Common_Mod.GetSpecialOutputFlags(0, True))
                ySpecial = (ySet > Common_Mod.GetSpecialOutputFlags(0, True))
                If (xSpecial And ySpecial) Then
                    ' Pair 0 of a new curve is set without addPair, so addPair runs only from the
                    ' second kept point on. If source points 1, 3 and 5 pass, they go to pairs 0,
                    ' 1 and 2. If no point passes, the curve is still appended, with no pair set
                    ' here.
                    If (k - 1) <> 0 Then curves(curves.Length - 1).addPair()
                    curves(curves.Length - 1).setPair((k - 1), x, ySet)
                    k = k + 1
                End If
            Next
        End Sub

        ''' <summary>
        ''' Applies the same threshold filter as AddPumpCurveExport to the given RawDataSet,
        ''' building a VOLUME curve of DEPTH against VOLUME.
        ''' </summary>
        Friend Sub AddVolCurveExport(ByVal volumeCurve As RawDataSet, ByVal curveID As String)
            'Add volume curve to EPA list of curves
            Dim i As Integer
            Dim k = 1
            Dim x As Double
            Dim xSpecial As Boolean
            Dim xU As String
            Dim ySet As Double
            Dim ySpecial As Boolean
            Dim u As String
            ReDim Preserve curves(curves.Length)
            curves(curves.Length - 1) = New EPA_Curve
            curves(curves.Length - 1).CurveID = curveID
            curves(curves.Length - 1).Type = "VOLUME"
            curves(curves.Length - 1).XType = "DEPTH"
            curves(curves.Length - 1).YType = "VOLUME"
            xSpecial = False
            xU = volumeCurve.XUnits
            ySpecial = False
            u = volumeCurve.YUnits(1)
            For i = 1 To volumeCurve.NumDataPoints
                x = volumeCurve.XValue(i)
                ySet = volumeCurve.YValue(i, 1)
                xSpecial = (x > Common_Mod.GetSpecialOutputFlags(0, True))
                ySpecial = (ySet > Common_Mod.GetSpecialOutputFlags(0, True))
                If (xSpecial And ySpecial) Then
                    ' The pair index is taken from a count k of kept points, not from the source
                    ' point position i.
                    If (k - 1) <> 0 Then curves(curves.Length - 1).addPair()
                    ' Scaling happens after the threshold test, so the test compares values in
                    ' their source units. X is scaled by the factor for XUnits, and Y by the cubic
                    ' factor for the units of the first Y series.
                    x *= Units_Mod.Convert_To_Feet(xU)
                    ySet *= Units_Mod.Convert_To_Feet_Cubed(u)
                    curves(curves.Length - 1).setPair((k - 1), x, ySet)
                    k = k + 1
                End If
            Next
        End Sub

        ''' <summary>
        ''' Each curve holding exactly one pair gets a second, identical pair through AddCurvePair,
        ''' so a curve holding only (100, 50) ends with (100, 50) twice. Curves with more than one
        ''' pair are left alone.
        ''' </summary>
        Public Sub CorrectSinglePointCurves()
            Dim i As Integer
            For i = 1 To curves.Length - 1
                If curves(i).XValues.Length = 1 And curves(i).YValues.Length = 1 Then
                    ' AddCurvePair targets the last curve carrying this ID, so when two curves
                    ' share an ID the copy goes to the later one, which need not be curves(i).
                    AddCurvePair(curves(i).CurveID, curves(i).Type, curves(i).XType, curves(i).YType,
                                 curves(i).XValues(0), curves(i).YValues(0))
                End If
            Next
        End Sub
        ''' <summary>
        ''' Appends one x–y pair to the curve with this ID, or creates the curve with the given type
        ''' strings when no ID matches; yIn defaults to 0 for callers that pass only x.
        ''' </summary>
        Public Sub AddCurvePair(ByVal curveID As String, ByVal curveType As String, ByVal curveXtype As String,
                                ByVal curveYtype As String, ByVal xIn As Double, Optional ByVal yIn As Double = 0)
            Dim curveExists As Boolean = False
            Dim cIndex As Integer = 1
            Dim i As Integer
            ' The scan does not stop at a match, so with duplicate IDs the highest index wins.
            For i = 1 To curves.Length - 1
                If curves(i).CurveID = curveID Then
                    curveExists = True
                    cIndex = i
                End If
            Next
            If (curveExists = True) Then
                curves(cIndex).addPair()
                ' addPair grows the pair arrays first, so XValues.Length - 1 is the new last slot;
                ' the type arguments are ignored when the curve already exists.
                curves(cIndex).setPair(curves(cIndex).XValues.Length - 1, xIn, yIn)
            Else
                ReDim Preserve curves(curves.Length)
                curves(curves.Length - 1) = New EPA_Curve
                curves(curves.Length - 1).CurveID = curveID
                curves(curves.Length - 1).Type = curveType
                curves(curves.Length - 1).XType = curveXtype
                curves(curves.Length - 1).YType = curveYtype
                ' A fresh EPA_Curve takes its first pair at index 0 without addPair, the same
                ' single-slot start that the export methods rely on.
                curves(curves.Length - 1).setPair(0, xIn, yIn)
            End If
        End Sub

        ''' <summary>
        ''' A pump is merged only when both named end junctions exist, both have coordinates and the
        ''' two positions are close. It then takes the start position and elevation, the attached
        ''' pipe ends are renamed to it, and both junctions and their coordinates are removed. A
        ''' pump that fails any check is left unchanged.
        ''' </summary>
        Friend Sub AdjustPumps()
            Dim i As Integer
            Dim startName As String = ""
            Dim endName As String = ""
            Dim startJct As EPA_Jct
            Dim endJct As EPA_Jct
            Dim startCoord As EPA_Coordinate
            Dim endCoord As EPA_Coordinate
            Dim pipe As EPA_Pipe
            For i = 1 To pumps.Length - 1
                startName = pumps(i).StartNodeName
                endName = pumps(i).EndNodeName
                startJct = FindJctFromNameInFile(startName)
                endJct = FindJctFromNameInFile(endName)
                If (Not startJct Is Nothing And Not endJct Is Nothing) Then
                    startCoord = FindCoordFromJctName(startJct.NameInFile)
                    endCoord = FindCoordFromJctName(endJct.NameInFile)
                    If (Not startCoord Is Nothing And Not endCoord Is Nothing) Then
                        ' Closeness is judged by CommonNumbers.NearRealNumbers with 0.99999,
                        ' separately for X and Y, and both axes must pass.
                        If (CommonNumbers.NearRealNumbers(startCoord.X, endCoord.X, 0.99999) And CommonNumbers.NearRealNumbers(
                                startCoord.Y, endCoord.Y, 0.99999)) Then
                            pumps(i).PumpCoordinatesSet = True
                            pumps(i).XCoord = startCoord.X
                            pumps(i).YCoord = startCoord.Y
                            ' Elevation comes only from the start junction; the end junction's
                            ' elevation is dropped along with it.
                            pumps(i).Elevation = startJct.Elevation
                            Dim j As Integer
                            For j = 1 To startJct.NumPipes
                                pipe = FindPipeFromNameInFile(startJct.GetPipeName(j))
                                If (Not pipe Is Nothing) Then
                                    ' Downstream is tested before upstream, so a pipe that names
                                    ' this junction at both ends has only its downstream end
                                    ' renamed.
                                    If (pipe.DownstreamName = startJct.NameInFile) Then
                                        pipe.DownstreamName = pumps(i).Name
                                        pipe.DownstreamNumber = pumps(i).Number
                                    ElseIf (pipe.UpstreamName = startJct.NameInFile) Then
                                        pipe.UpstreamName = pumps(i).Name
                                        pipe.UpstreamNumber = pumps(i).Number
                                    End If
                                End If
                            Next j
                            ' Pipes at the end junction are renamed to the same pump, so pipes
                            ' that met at two separate nodes now meet at the single pump node.
                            For j = 1 To endJct.NumPipes
                                pipe = FindPipeFromNameInFile(endJct.GetPipeName(j))
                                If (Not pipe Is Nothing) Then
                                    If (pipe.DownstreamName = endJct.NameInFile) Then
                                        pipe.DownstreamName = pumps(i).Name
                                        pipe.DownstreamNumber = pumps(i).Number
                                    ElseIf (pipe.UpstreamName = endJct.NameInFile) Then
                                        pipe.UpstreamName = pumps(i).Name
                                        pipe.UpstreamNumber = pumps(i).Number
                                    End If
                                End If
                            Next j
                            ' Removal comes only after both pipe loops have read the junctions'
                            ' pipe lists and names.
                            RemoveCoordUsingName(startCoord.Name)
                            RemoveCoordUsingName(endCoord.Name)
                            RemoveJctUsingName(startJct.NameInFile)
                            RemoveJctUsingName(endJct.NameInFile)
                        End If
                    End If
                End If
            Next i
        End Sub

        ''' <summary>
        ''' Performs the same merge as AdjustPumps for valves, marking ValveCoordinatesSet and
        ''' taking the position and elevation from the start junction.
        ''' </summary>
        Friend Sub AdjustValves()
            Dim i As Integer
            Dim startName As String = ""
            Dim endName As String = ""
            Dim startJct As EPA_Jct
            Dim endJct As EPA_Jct
            Dim startCoord As EPA_Coordinate
            Dim endCoord As EPA_Coordinate
            Dim pipe As EPA_Pipe
            For i = 1 To valves.Length - 1
                startName = valves(i).StartNodeName
                endName = valves(i).EndNodeName
                startJct = FindJctFromNameInFile(startName)
                endJct = FindJctFromNameInFile(endName)
                If (Not startJct Is Nothing And Not endJct Is Nothing) Then
                    startCoord = FindCoordFromJctName(startJct.NameInFile)
                    endCoord = FindCoordFromJctName(endJct.NameInFile)
                    If (Not startCoord Is Nothing And Not endCoord Is Nothing) Then
                        ' Uses the same NearRealNumbers test with 0.99999 on both axes as
                        ' AdjustPumps.
                        If (CommonNumbers.NearRealNumbers(startCoord.X, endCoord.X, 0.99999) And CommonNumbers.NearRealNumbers(startCoord.Y,
                            endCoord.Y, 0.99999)) Then
                            valves(i).ValveCoordinatesSet = True
                            valves(i).XCoord = startCoord.X
                            valves(i).YCoord = startCoord.Y
                            valves(i).Elevation = startJct.Elevation
                            Dim j As Integer
                            For j = 1 To startJct.NumPipes
                                pipe = FindPipeFromNameInFile(startJct.GetPipeName(j))
                                If (Not pipe Is Nothing) Then
                                    ' Downstream is matched first, so a pipe with this junction at
                                    ' both ends has only its downstream end renamed.
                                    If (pipe.DownstreamName = startJct.NameInFile) Then
                                        pipe.DownstreamName = valves(i).Name
                                        pipe.DownstreamNumber = valves(i).Number
                                    ElseIf (pipe.UpstreamName = startJct.NameInFile) Then
                                        pipe.UpstreamName = valves(i).Name
                                        pipe.UpstreamNumber = valves(i).Number
                                    End If
                                End If
                            Next j
                            For j = 1 To endJct.NumPipes
                                pipe = FindPipeFromNameInFile(endJct.GetPipeName(j))
                                If (Not pipe Is Nothing) Then
                                    If (pipe.DownstreamName = endJct.NameInFile) Then
                                        pipe.DownstreamName = valves(i).Name
                                        pipe.DownstreamNumber = valves(i).Number
                                    ElseIf (pipe.UpstreamName = endJct.NameInFile) Then
                                        pipe.UpstreamName = valves(i).Name
                                        pipe.UpstreamNumber = valves(i).Number
                                    End If
                                End If
                            Next j
                            ' Coordinates and junctions are removed only after every attached pipe
                            ' has been re-pointed.
                            RemoveCoordUsingName(startCoord.Name)
                            RemoveCoordUsingName(endCoord.Name)
                            RemoveJctUsingName(startJct.NameInFile)
                            RemoveJctUsingName(endJct.NameInFile)
                        End If
                    End If
                End If
            Next i
        End Sub

        Friend ReadOnly Property GetTotalNumJcts As Integer
            Get
                ' Each of the five arrays carries one empty slot, hence the minus 5. With 3
                ' junctions, 1 pump, 1 reservoir, no tanks and 2 valves, the lengths 4+2+2+1+3 =
                ' 12 give 7. Emitters are not counted.
                Return jcts.Length + pumps.Length + reservoirs.Length + tanks.Length + valves.Length - 5
            End Get
        End Property
        ''' <summary>
        ''' Returns the array itself, with its empty slot 0, not a copy.
        ''' </summary>
        Friend ReadOnly Property GetCommonJcts As EPA_CommonJct()
            Get
                Return allJcts
            End Get
        End Property
        ''' <summary>
        ''' Array getters return the live field. A later Add replaces the field with a new array
        ''' through ReDim Preserve, so an array obtained earlier does not show the addition.
        ''' </summary>
        Friend ReadOnly Property GetJcts As EPA_Jct()
            Get
                Return jcts
            End Get
        End Property
        Friend ReadOnly Property GetNumJcts As Integer
            Get
                ' Returns the raw length, including the empty slot 0, so with 3 junctions stored
                ' the result is 4.
                Return jcts.Length
            End Get
        End Property
        Friend ReadOnly Property GetPipes As EPA_Pipe()
            Get
                Return pipes
            End Get
        End Property
        Friend ReadOnly Property GetNumPipes As Integer
            Get
                ' Also counts the empty slot 0: with 5 pipes stored, this returns 6.
                Return pipes.Length
            End Get
        End Property
        Friend ReadOnly Property GetCoords As EPA_Coordinate()
            Get
                Return coord
            End Get
        End Property
        Friend ReadOnly Property GetPumps As EPA_Pump()
            Get
                Return pumps
            End Get
        End Property
        Friend ReadOnly Property GetResvrs As EPA_Reservoir()
            Get
                Return reservoirs
            End Get
        End Property
        Friend ReadOnly Property GetTanks As EPA_Tank()
            Get
                Return tanks
            End Get
        End Property
        Friend ReadOnly Property GetValves As EPA_Valve()
            Get
                Return valves
            End Get
        End Property
        Friend ReadOnly Property GetEmitters As EPA_Emitter()
            Get
                Return emitters
            End Get
        End Property
        Friend ReadOnly Property GetCurves As EPA_Curve()
            Get
                Return curves
            End Get
        End Property
        Friend ReadOnly Property GetVertices As EPA_Vertex()
            Get
                Return vertices
            End Get
        End Property
        Friend ReadOnly Property GetLabels As EPA_Label()
            Get
                Return labels
            End Get
        End Property
        Friend ReadOnly Property GetTimes As EPA_TimeInfo
            Get
                ' This is the same object that SetTimeInfo fills.
                Return timeInfo
            End Get
        End Property
        Friend ReadOnly Property GetOptions As EPA_Options
            Get
                ' This is the same object that SetOptions fills.
                Return options
            End Get
        End Property
        Friend ReadOnly Property GetMinY As Double
            Get
                ' The minimum is seeded from coord(1), so at least one coordinate must have been
                ' added; with only slot 0 present, this throws IndexOutOfRangeException. The
                ' Nothing check in the loop skips slot 0.
                Dim minY As Double = coord(1).Y
                For Each c In coord
                    If (Not c Is Nothing) Then
                        If c.Y < minY Then minY = c.Y
                    End If
                Next
                Return minY
            End Get
        End Property
        ''' <summary>
        ''' This is the only extent that copes with an empty coordinate array; the other three
        ''' require coord(1).
        ''' </summary>
        Friend ReadOnly Property GetMaxY As Double
            Get
                ' The running maximum starts at the first coordinate, or at 0 when there is none.
                Dim maxY As Double = If(coord.Length > 1, coord(1).Y, 0)
                For Each c In coord
                    If (Not c Is Nothing) Then
                        If c.Y > maxY Then maxY = c.Y
                    End If
                Next
                Return maxY
            End Get
        End Property
        Friend ReadOnly Property GetMinX As Double
            Get
                ' Seeded from coord(1), so at least one coordinate is required, as in GetMinY.
                Dim minX As Double = coord(1).X
                For Each c In coord
                    If (Not c Is Nothing) Then
                        If c.X < minX Then minX = c.X
                    End If
                Next
                Return minX
            End Get
        End Property
        Friend ReadOnly Property GetMaxX As Double
            Get
                ' Also needs coord(1); with no coordinates added, this throws instead of
                ' returning.
                Dim maxX As Double = coord(1).X
                For Each c In coord
                    If (Not c Is Nothing) Then
                        If c.X > maxX Then maxX = c.X
                    End If
                Next
                Return maxX
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Fixed integer codes for node kinds. Jct through Valve match the five arrays that
    ''' GetTotalNumJcts adds up, while Emitter has its own array and is not counted there.
    ''' </summary>
    Friend Enum EPA_JunctionTypes As Integer
        Jct = 0
        Pump = 1
        Reservoir = 2
        Tank = 3
        Valve = 4
        Emitter = 5
    End Enum

    ''' <summary>
    ''' Link status codes 0 to 2; CV also appears in EPA_ValveTypes, with the different code 6.
    ''' </summary>
    Friend Enum EPA_PipeStatus As Integer
        OPEN = 0
        CLOSED = 1
        CV = 2
    End Enum

    ''' <summary>
    ''' Valve kinds with fixed codes; FCV (3) is the default that AddValve applies.
    ''' </summary>
    Friend Enum EPA_ValveTypes As Integer
        PRV = 0
        PSV = 1
        PBV = 2
        FCV = 3
        TCV = 4
        GPV = 5
        CV = 6
    End Enum

End Class
