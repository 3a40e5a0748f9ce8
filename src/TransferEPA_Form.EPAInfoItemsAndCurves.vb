Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts.Wizard
Imports C1.Win.C1Ribbon
Imports CodeBase.EPANetFile

Partial Friend Class TransferEPA_Form
    Inherits System.Windows.Forms.Form

#Region "Class Members: EPA_Jct, EPA_CommonJct, EPA_Pipe, EPA_Coordinate, EPA_Pump, EPA_Reservoir, EPA_Tank, EPA_Valve, EPA_Emitter, EPA_Label, EPA_TimeInfo, EPA_Options, EPA_Info, ModelUnload"

    Partial Friend Class EPA_Info

        'Declares the data structures to store the imported EPA info in
        '// Storage for a list of all pipes, pumps, tanks, etc.
        Friend ScalingFactor As Single
        Friend Property cancel As Boolean
        '// built-in scaling factor, originally set to one or ten...sometimes more, changed later to be user defined.

        '***********************************************************************************************************

        'Defines the default storage sizes for the EPA arrays.
        Friend Sub New()
            'Sets the default storage size for the EPA arrays.

            'Redefines storage sizes for arrays.
            ReDim jcts(0)
            ' Each array starts with one slot at index 0 that stays Nothing. Real items are
            ' appended from index 1 on, so loops start at 1 or skip Nothing entries.
            ReDim pipes(0)
            ReDim coord(0)
            ReDim pumps(0)
            ReDim reservoirs(0)
            ReDim tanks(0)
            ReDim valves(0)
            ReDim emitters(0)
            ReDim curves(0)
            ReDim vertices(0)
            ReDim labels(0)
            ReDim allJcts(0)
            timeInfo = New EPA_TimeInfo
            options = New EPA_Options
            '// default initial values
            ScalingFactor = 1
            cancel = False
        End Sub

        '//Returns total number of junctions
        Friend ReadOnly Property GetTotalNumJcts()
            Get
                ' This subtracts the empty index-0 slot of each of the five arrays. For example, 3
                ' junctions, 1 pump, 1 reservoir, 0 tanks and 2 valves give lengths 4+2+2+1+3 =
                ' 12, and the result is 7.
                GetTotalNumJcts = jcts.Length + pumps.Length + reservoirs.Length + tanks.Length + valves.Length - 5
            End Get
        End Property
        ''' <summary>
        ''' These properties declare no type, so callers receive Object and must cast it or rely on
        ''' late binding.
        ''' </summary>
        Friend ReadOnly Property GetCommonJcts()
            Get
                GetCommonJcts = allJcts
            End Get
        End Property
        Friend ReadOnly Property GetJcts()
            Get
                GetJcts = jcts
            End Get
        End Property
        Friend ReadOnly Property GetNumJcts()
            Get
                ' Length counts the empty slot at index 0, so this is one more than the number of
                ' junctions added.
                GetNumJcts = jcts.Length
            End Get
        End Property
        Friend ReadOnly Property GetPipes()
            Get
                GetPipes = pipes
            End Get
        End Property
        Friend ReadOnly Property GetNumPipes()
            Get
                ' Length counts the empty slot at index 0, so this is one more than the number of
                ' pipes added.
                GetNumPipes = pipes.Length
            End Get
        End Property
        Friend ReadOnly Property GetCoords()
            Get
                GetCoords = coord
            End Get
        End Property

        Friend ReadOnly Property GetPumps()
            Get
                GetPumps = pumps
            End Get
        End Property
        Friend ReadOnly Property GetResvrs()
            Get
                GetResvrs = reservoirs
            End Get
        End Property
        Friend ReadOnly Property GetTanks()
            Get
                GetTanks = tanks
            End Get
        End Property
        Friend ReadOnly Property GetValves()
            Get
                GetValves = valves
            End Get
        End Property
        Friend ReadOnly Property GetEmitters()
            Get
                GetEmitters = emitters
            End Get
        End Property
        Friend ReadOnly Property GetCurves()
            Get
                GetCurves = curves
            End Get
        End Property

        Friend ReadOnly Property GetVertices()
            Get
                GetVertices = vertices
            End Get
        End Property

        Friend ReadOnly Property GetLabels()
            Get
                GetLabels = labels
            End Get
        End Property

        Friend ReadOnly Property GetTimes()
            Get
                GetTimes = timeInfo
            End Get
        End Property

        Friend ReadOnly Property GetOptions()
            Get
                GetOptions = options
            End Get
        End Property

        '//Searches through Y coordinate of each element in Coord, stores smallest coordinates value and returns it
        Friend ReadOnly Property GetMinY()
            Get
                ' This starts from the first added coordinate, so at least one coordinate must
                ' have been added, otherwise the index is out of range. For Each also visits the
                ' empty slot 0, hence the Nothing check.
                Dim baseY = coord(1).Y
                For Each c In coord
                    If Not c Is Nothing Then
                        If c.Y < baseY Then
                            baseY = c.Y
                        End If
                    End If
                Next
                GetMinY = baseY
            End Get
        End Property
        '//Searches through Y coordinate of each element in Coord, stores largest coordinates value and returns it
        Friend ReadOnly Property GetMaxY()
            Get
                Dim baseY As Double = If(coord.Length > 1, coord(1).Y, 0.0)
                For Each c In coord
                    If Not c Is Nothing Then
                        If c.Y > baseY Then
                            baseY = c.Y
                        End If
                    End If
                Next
                GetMaxY = baseY
            End Get
        End Property
        '//Searches through X coordinate of each element in Coord, stores smallest coordinates value and returns it
        Friend ReadOnly Property GetMinX()
            Get
                ' Same precondition as GetMinY: coord(1) must exist before this is read.
                Dim baseX = coord(1).X
                For Each c In coord
                    If Not c Is Nothing Then
                        If c.X < baseX Then
                            baseX = c.X
                        End If
                    End If
                Next
                GetMinX = baseX
            End Get
        End Property
        '//Searches through X coordinate of each element in Coord, stores largest coordinates value and returns it
        Friend ReadOnly Property GetMaxX()
            Get
                ' Same precondition as GetMinY: coord(1) must exist before this is read.
                Dim baseX = coord(1).X
                For Each c In coord
                    If Not c Is Nothing Then
                        If c.X > baseX Then
                            baseX = c.X
                        End If
                    End If
                Next
                GetMaxX = baseX
            End Get
        End Property

        '// Return the next available pipe number
        Public Function EPA_GetAvailablePipeNum() As Integer
            ' A length of 1 means only the empty slot exists, so with no pipes the first number
            ' handed out is 1.
            If pipes.Length > 1 Then
                EPA_GetAvailablePipeNum = pipes(1).Number
                ' Every entry from 1 to UBound must be set, because a Nothing entry here throws.
                For i = 2 To UBound(pipes)
                    If pipes(i).Number > EPA_GetAvailablePipeNum Then
                        EPA_GetAvailablePipeNum = pipes(i).Number
                    End If
                Next
            Else
                EPA_GetAvailablePipeNum = 0
            End If
            ' The result is one above the highest number, not the first gap. For example, numbers
            ' 3, 7 and 5 give 8.
            EPA_GetAvailablePipeNum = EPA_GetAvailablePipeNum + 1
        End Function

        Public Sub AddVertexToPipe(i As Integer, vertex As EPA_Vertex)
            '// Don't include the first pipe
            If i = 0 Then Exit Sub
            pipes(i).setVertex(vertex)
        End Sub

        '// after adding a new downstream node, the upstream nodes need to be correctly set
        Public Sub CorrectUpstreamNode(index As Integer)
            If index = 0 Then Exit Sub
            ' This takes the junction at the end of jcts, so it must run right after the new
            ' junction is appended and before any other is added. Index 0 is the empty slot and is
            ' ignored.
            pipes(index).UpstreamNumber = jcts(UBound(jcts)).Number
        End Sub
        '// After adding a new upstream node, the downstream node needs to be set correctly.
        Public Sub CorrectDownstreamNode(index As Integer)
            If index = 0 Then Exit Sub
            ' This takes the junction at the end of jcts, so it must run right after the new
            ' junction is appended and before any other is added.
            pipes(index).DownstreamNumber = jcts(UBound(jcts)).Number
        End Sub

        Public Sub AddVertex(NumberIn As Integer, XIn As Double, YIn As Double)
            ' Each Add call copies the whole array to grow it by one, so adding n items costs on
            ' the order of n squared element copies.
            ReDim Preserve vertices(UBound(vertices) + 1)
            vertices(UBound(vertices)) = New EPA_Vertex
            vertices(UBound(vertices)).setVertex(NumberIn, XIn, YIn)
        End Sub

        Public Sub SetVertexNumberOnly(i As Integer, newNumber As Integer)
            ' i is the position in vertices, not the vertex Number.
            vertices(i).Number = newNumber
        End Sub

        Public Sub SetVertex(i As Integer, XIn As Double, YIn As Double)
            vertices(i).setVertex(vertices(i).Number, XIn, YIn)
        End Sub

        Public Sub UpdateVertices(oldNumber As Integer, newNumber As Integer)
            ' Every vertex carrying oldNumber is renumbered, not just the first one. Slot 0 is
            ' Nothing and is skipped.
            For Each vert In vertices
                If Not vert Is Nothing Then
                    If vert.Number = oldNumber Then
                        vert.Number = newNumber
                    End If
                End If
            Next
        End Sub

        Public Sub AddCoord(Number As Integer, xIn As Double, yIn As Double, Optional NameIn As String = "")
            ReDim Preserve coord(UBound(coord) + 1)
            coord(UBound(coord)) = New EPA_Coordinate
            coord(UBound(coord)).setCoord(Number, xIn, yIn, NameIn)
        End Sub
        Public Sub AddPump(Number As Integer, startNode As Integer, endNode As Integer, Optional CurveID As String = "", Optional NameIn As String = "", Optional StartNodeNameIn As String = "", Optional EndNodeNameIn As String = "")
            ReDim Preserve pumps(UBound(pumps) + 1)
            pumps(UBound(pumps)) = New EPA_Pump
            pumps(UBound(pumps)).setPump(Number, startNode, endNode, CurveID, NameIn, StartNodeNameIn, EndNodeNameIn)
        End Sub
        Public Sub AddReservoir(NumberIn As Integer, HeadIn As Double, Optional HeadPatternIn As Integer = 0)
            ReDim Preserve reservoirs(UBound(reservoirs) + 1)
            reservoirs(UBound(reservoirs)) = New EPA_Reservoir
            reservoirs(UBound(reservoirs)).setReservoir(NumberIn, HeadIn, HeadPatternIn, "")
        End Sub
        Public Sub AddTank(NumberIn As Integer, BottomIn As Double, InitIn As Double, MinWIn As Double, MaxWIn As Double, DiameterIn As Double, MinVolIn As Double, Optional CurveID As String = "")
            ReDim Preserve tanks(UBound(tanks) + 1)
            tanks(UBound(tanks)) = New EPA_Tank
            tanks(UBound(tanks)).setTank(NumberIn, BottomIn, InitIn, MinWIn, MaxWIn, DiameterIn, MinVolIn, CurveID, "")
        End Sub
        Public Sub AddValve(NumberIn As Integer, StartIn As Integer, EndIn As Integer, DiameterIn As Double, ValveSettingIn As Double, Optional ValveTypeIn As EPA_ValveTypes = EPA_ValveTypes.FCV, Optional NameIn As String = "", Optional StartNodeNameIn As String = "", Optional EndNodeNameIn As String = "")
            '                      PRVs              PSVs            PBVs              FCVs              TCVs            GPVs
            'VALVE TYPE	LPM VALVE SETTING         N/A             N/A            LPM FLOW RATE	   DIMENSIONLESS	HEAD LOSS CURVE	            DIMENSIONLESS
            '             PRESSURE                 PRESSURE	    PRESSURE	     PRESSURE	       DIMENSIONLESS	LPM FLOW RATE	            CURVE ID
            ReDim Preserve valves(UBound(valves) + 1)
            valves(UBound(valves)) = New EPA_Valve
            valves(UBound(valves)).setValve(NumberIn, StartIn, EndIn, DiameterIn, ValveSettingIn, ValveTypeIn, NameIn, StartNodeNameIn, EndNodeNameIn)

        End Sub
        Public Sub AddEmitter(NumberIn As Integer, FlowIn As Double)
            ReDim Preserve emitters(UBound(emitters) + 1)
            emitters(UBound(emitters)) = New EPA_Emitter
            emitters(UBound(emitters)).setEmitter(NumberIn, FlowIn)
        End Sub
        Public Sub AddLabel(XIn As Double, YIn As Double, TextIn As String)
            ReDim Preserve labels(UBound(labels) + 1)
            labels(UBound(labels)) = New EPA_Label
            labels(UBound(labels)).setLabel(XIn, YIn, TextIn)
        End Sub

        Public Sub SetTimeInfo(DurationIn As String, HydroStepIn As String, QualStepIn As String, PattStepIn As String, PattStartIn As String, ReportStepIn As String, ReportStartIn As String, ClockStartIn As String, Optional StatisticIn As String = "None")
            timeInfo.setTime(DurationIn, HydroStepIn, QualStepIn, PattStepIn, PattStartIn, ReportStepIn, ReportStartIn, ClockStartIn, StatisticIn)
        End Sub

        Public Sub SetOptions(UnitsIn As String, HeadLossModelIn As String, SysSpecGravIn As Single, SysViscosityIn As Single, TrialsIn As Integer, AccuracyIn As Double, CheckFrequencyIn As Integer, MaxCheckIn As Integer, DampLimitIn As Integer, ActionIfUnbalancedIn As String, PatternIn As Integer, DemandMultIn As Single, EmitterExpIn As Single, QualityIn As String, DiffusivityIn As Single, ToleranceIn As Double)
            options.setOptions(UnitsIn, HeadLossModelIn, SysSpecGravIn, SysViscosityIn, TrialsIn, AccuracyIn, CheckFrequencyIn, MaxCheckIn, DampLimitIn, ActionIfUnbalancedIn, PatternIn, DemandMultIn, EmitterExpIn, QualityIn, DiffusivityIn, ToleranceIn)
        End Sub

        Public Sub SetCoord(index As Integer, XIn As Double, YIn As Double)
            ' index is the position in coord. The Number stored in each coordinate is not
            ' searched.
            coord(index).X = XIn
            coord(index).Y = YIn
        End Sub

        ''' <summary>
        ''' Appends a new PUMP curve of flow against head, built from the first Y series of dataset
        ''' datasetIndex in RawDataManager.
        ''' </summary>
        Public Sub AddPumpCurveExport(datasetIndex As Integer, curveID As String)
            Dim index As Integer
            Dim newindex As Integer = 1
            ReDim Preserve curves(UBound(curves) + 1)
            curves(UBound(curves)) = New EPA_Curve
            curves(UBound(curves)).CurveID = curveID
            curves(UBound(curves)).Type = "PUMP"
            curves(UBound(curves)).XType = "FLOW"
            curves(UBound(curves)).YType = "HEAD"
            Dim xVal As Double
            Dim yVal As Double
            Dim posX As Boolean = False
            Dim posY As Boolean = False
            Dim units As String = RawDataManager(datasetIndex).YUnits(1)
            For index = 1 To RawDataManager(datasetIndex).NumDataPoints
                xVal = RawDataManager(datasetIndex).XValue(index)
                yVal = RawDataManager(datasetIndex).YValue(index, 1)
                ' A point is kept only when both its flow and its head are greater than
                ' GetSpecialOutputFlags(0, True). Points failing either test are dropped without
                ' leaving a gap.
                posX = xVal > GetSpecialOutputFlags(0, True)
                posY = yVal > GetSpecialOutputFlags(0, True)
                If posX And posY Then
                    ' newindex - 1 is converted to Boolean, so it is False only for the first kept
                    ' point. That point goes into the pair slot the new curve already has, and
                    ' every later kept point first gets a slot from addPair. Three kept points
                    ' fill slots 0, 1 and 2.
                    If newindex - 1 Then
                        curves(UBound(curves)).addPair()
                    End If
                    curves(UBound(curves)).setPair(newindex - 1, xVal, yVal)
                    newindex += 1
                End If
            Next
        End Sub

        '// Exports a volume curve to EPA.
        Friend Sub AddVolCurveExport(volumeCurve As RawDataSet, curveID As String)
            Dim index As Integer
            ReDim Preserve curves(UBound(curves) + 1)
            curves(UBound(curves)) = New EPA_Curve
            curves(UBound(curves)).CurveID = curveID
            curves(UBound(curves)).Type = "VOLUME"
            curves(UBound(curves)).XType = "DEPTH"
            curves(UBound(curves)).YType = "VOLUME"
            Dim xVal As Double
            Dim xUnits As String
            Dim yVal As Double
            Dim posX As Boolean = False
            Dim posY As Boolean = False
            xUnits = volumeCurve.XUnits
            Dim yUnits = volumeCurve.YUnits(1)
            Dim newindex As Integer = 1
            For index = 1 To volumeCurve.NumDataPoints
                xVal = volumeCurve.XValue(index)
                yVal = volumeCurve.YValue(index, 1)
                ' The filter compares the dataset's raw values, and conversion below is applied
                ' only to points that pass.
                posX = xVal > GetSpecialOutputFlags(0, True)
                posY = yVal > GetSpecialOutputFlags(0, True)

                If posX And posY Then
                    If newindex - 1 Then
                        curves(UBound(curves)).addPair()
                    End If
                    ' Depth is scaled by the Convert_To_Feet factor for the dataset's X units, and
                    ' volume by the Convert_To_Feet_Cubed factor for its first Y units.
                    xVal = xVal * Convert_To_Feet(xUnits)
                    yVal = yVal * Convert_To_Feet_Cubed(yUnits)
                    curves(UBound(curves)).setPair(newindex - 1, xVal, yVal)
                    newindex += 1
                End If
            Next
        End Sub

        '//  Correcting the curves to depth, flow pair when it detects single float values
        Public Sub CorrectSinglePointCurves()
            ' The upper bound is fixed when the loop starts. AddCurvePair finds the same CurveID
            ' here and appends to that curve, so the array does not grow during the loop.
            For i = 1 To UBound(curves)
                ' A curve with exactly one point gets that same point appended a second time,
                ' leaving two identical pairs. For example, (10, 50) becomes (10, 50), (10, 50).
                If curves(i).XValues.Length = 1 And curves(i).YValues.Length = 1 Then
                    AddCurvePair(curves(i).CurveID, curves(i).Type, curves(i).XType, curves(i).YType, curves(i).XValues(0), curves(i).YValues(0))
                End If
            Next
        End Sub
        ''' <summary>
        ''' Adds a point to the curve named curveID, creating the curve with the given types if no
        ''' curve has that id yet.
        ''' </summary>
        Public Sub AddCurvePair(curveID As String, curveType As String, curveXtype As String, curveYtype As String, xIn As Double, yIn As Double)
            Dim exists As Boolean = False
            Dim index As Integer = 1
            ' The scan does not stop at a match, so if several curves share curveID the last one
            ' receives the pair.
            For i = 1 To UBound(curves)
                If curves(i).CurveID = curveID Then
                    exists = True
                    index = i
                End If
            Next
            If exists Then
                ' addPair adds a slot, and the new pair is written at the last index of XValues.
                curves(index).addPair()
                curves(index).setPair(UBound(curves(index).XValues), xIn, yIn)
            Else
                ReDim Preserve curves(UBound(curves) + 1)
                curves(UBound(curves)) = New EPA_Curve
                curves(UBound(curves)).CurveID = curveID
                curves(UBound(curves)).Type = curveType
                curves(UBound(curves)).XType = curveXtype
                curves(UBound(curves)).YType = curveYtype
                ' A new curve is expected to come with one pair slot at index 0. Both export
                ' methods make the same assumption.
                curves(UBound(curves)).setPair(0, xIn, yIn)
            End If
        End Sub

        '//  EPA exports pumps as having start/end nodes that are 2 different junctions connnected by a pipe with 0 length.
        '//  Therefore, in order to draw these correctly, the start and end node for the pumps must be moved to the same location
        '//  in order for the pump junction to get properly removed.  Otherwise, the pump is drawn in the correct location, but this
        '//  pump junction is drawn to be a separate junction connected to the pump junction. This is valid only for pumps exported
        '//  out of EPA into this model.  In addition, the pumps exported by EPA are exported "backwards"
        Friend Sub AdjustPumps()
            Dim startNodeName As String
            Dim endNodeName As String
            Dim startNode As EPA_Jct
            Dim endNode As EPA_Jct
            Dim startCoord As EPA_Coordinate
            Dim endCoord As EPA_Coordinate
            Dim pipe As EPA_Pipe

            ' Pumps are matched to their two end junctions by their names in the file, not by
            ' number.
            For i = 1 To UBound(pumps)
                startNodeName = pumps(i).StartNodeName
                endNodeName = pumps(i).EndNodeName
                startNode = FindJctFromNameInFile(startNodeName)
                endNode = FindJctFromNameInFile(endNodeName)

                ' A pump is changed only when both end junctions and both their coordinates are
                ' found, and the two coordinates agree under NearRealNumbers with 0.99999.
                ' Otherwise the pump keeps its separate end junctions untouched.
                If startNode IsNot Nothing And endNode IsNot Nothing Then
                    startCoord = FindCoordFromJctName(startNode.NameInFile)
                    endCoord = FindCoordFromJctName(endNode.NameInFile)
                    If startCoord IsNot Nothing And endCoord IsNot Nothing Then
                        If NearRealNumbers(startCoord.X, endCoord.X, 0.99999) And NearRealNumbers(startCoord.Y, endCoord.Y, 0.99999) Then
                            'Set the coordinates of the new pump
                            pumps(i).PumpCoordinatesSet = True
                            ' The pump takes the start node's position and elevation, and the end
                            ' node's values are discarded.
                            pumps(i).XCoord = startCoord.X
                            pumps(i).YCoord = startCoord.Y
                            pumps(i).Elevation = startNode.Elevation

                            'Find all pipes attached to that junction and set them to instead be attached to the new pump.
                            For j = 1 To startNode.NumPipes
                                ' Junction pipe names are read from 1 to NumPipes.
                                pipe = FindPipeFromNameInFile(startNode.GetPipeName(j))
                                If Not pipe Is Nothing Then
                                    ' Because of ElseIf, a pipe whose both ends name this junction
                                    ' has only its downstream end moved to the pump in this pass.
                                    If pipe.DownstreamName = startNode.NameInFile Then
                                        'set the pipe to attach to the pump instead of the removed junction
                                        pipe.DownstreamName = pumps(i).Name
                                        ' Name and number are both updated so that lookups by
                                        ' either one lead to the pump.
                                        pipe.DownstreamNumber = pumps(i).Number
                                    ElseIf pipe.UpstreamName = startNode.NameInFile Then
                                        'set the pipe to attach to the pump instead of the removed junction
                                        pipe.UpstreamName = pumps(i).Name
                                        pipe.UpstreamNumber = pumps(i).Number
                                    End If
                                End If
                            Next

                            'Find all pipes attached to that junction and set them to instead be attached to the new pump.
                            For j = 1 To endNode.NumPipes
                                pipe = FindPipeFromNameInFile(endNode.GetPipeName(j))
                                If Not pipe Is Nothing Then
                                    If pipe.DownstreamName = endNode.NameInFile Then
                                        'set the pipe to attach to the pump instead of the removed junction
                                        pipe.DownstreamName = pumps(i).Name
                                        pipe.DownstreamNumber = pumps(i).Number
                                    ElseIf pipe.UpstreamName = endNode.NameInFile Then
                                        'set the pipe to attach to the pump instead of the removed junction
                                        pipe.UpstreamName = pumps(i).Name
                                        pipe.UpstreamNumber = pumps(i).Number
                                    End If
                                End If
                            Next

                            'DeleteItem the two extra coordinates and the extra junctions.
                            RemoveCoordUsingName(startCoord.Name)
                            RemoveCoordUsingName(endCoord.Name)
                            ' The junctions are removed only after the pump has copied the start
                            ' position and elevation and both pipe loops have repointed every
                            ' attached pipe.
                            RemoveJctUsingName(startNode.NameInFile)
                            RemoveJctUsingName(endNode.NameInFile)
                        End If
                    End If
                End If
            Next

        End Sub

        '//  EPA exports valves as having start/end nodes that are 2 different junctions connnected by a pipe with 0 length.
        '//  Therefore, in order to draw these correctly, the start and end node for the valves must be moved to the same location
        '//  in order for the valve junction to get properly removed.  Otherwise, the valve is drawn in the correct location, but this
        '//  valve junction is drawn to be a separate junction connected to the valve junction. This is valid only for valves
        '//  exported out of EPA into this model.  In addition, the valves exported by EPA are exported "backwards"
        Friend Sub AdjustValves()
            Dim startNodeName As String
            Dim endNodeName As String
            Dim startNode As EPA_Jct
            Dim endNode As EPA_Jct
            Dim startCoord As EPA_Coordinate
            Dim endCoord As EPA_Coordinate
            Dim pipe As EPA_Pipe

            ' These are the same steps as AdjustPumps, applied to valves. Keep the two methods in
            ' step when either one changes.
            For i = 1 To UBound(valves)
                startNodeName = valves(i).StartNodeName
                endNodeName = valves(i).EndNodeName
                startNode = FindJctFromNameInFile(startNodeName)
                endNode = FindJctFromNameInFile(endNodeName)

                If startNode IsNot Nothing And endNode IsNot Nothing Then
                    startCoord = FindCoordFromJctName(startNode.NameInFile)
                    endCoord = FindCoordFromJctName(endNode.NameInFile)
                    If startCoord IsNot Nothing And endCoord IsNot Nothing Then
                        ' As with pumps, a valve is changed only when both end coordinates agree
                        ' under NearRealNumbers with 0.99999.
                        If NearRealNumbers(startCoord.X, endCoord.X, 0.99999) And NearRealNumbers(startCoord.Y, endCoord.Y, 0.99999) Then
                            'Set the coordinates of the new valve
                            valves(i).ValveCoordinatesSet = True
                            valves(i).XCoord = startCoord.X
                            valves(i).YCoord = startCoord.Y
                            ' The valve takes the start node's position and elevation, and the end
                            ' node's values are discarded.
                            valves(i).Elevation = startNode.Elevation

                            'Find all pipes attached to that junction and set them to instead be attached to the new valve.
                            For j = 1 To startNode.NumPipes
                                pipe = FindPipeFromNameInFile(startNode.GetPipeName(j))
                                If Not pipe Is Nothing Then
                                    ' Because of ElseIf, a pipe whose both ends name this junction
                                    ' has only its downstream end moved to the valve in this pass.
                                    If pipe.DownstreamName = startNode.NameInFile Then
                                        'set the pipe to attach to the valve instead of the removed junction
                                        pipe.DownstreamName = valves(i).Name
                                        pipe.DownstreamNumber = valves(i).Number
                                    ElseIf pipe.UpstreamName = startNode.NameInFile Then
                                        'set the pipe to attach to the valve instead of the removed junction
                                        pipe.UpstreamName = valves(i).Name
                                        pipe.UpstreamNumber = valves(i).Number
                                    End If
                                End If
                            Next

                            'Find all pipes attached to that junction and set them to instead be attached to the new valve.
                            For j = 1 To endNode.NumPipes
                                pipe = FindPipeFromNameInFile(endNode.GetPipeName(j))
                                If Not pipe Is Nothing Then
                                    If pipe.DownstreamName = endNode.NameInFile Then
                                        'set the pipe to attach to the valve instead of the removed junction
                                        pipe.DownstreamName = valves(i).Name
                                        pipe.DownstreamNumber = valves(i).Number
                                    ElseIf pipe.UpstreamName = endNode.NameInFile Then
                                        'set the pipe to attach to the valve instead of the removed junction
                                        pipe.UpstreamName = valves(i).Name
                                        pipe.UpstreamNumber = valves(i).Number
                                    End If
                                End If
                            Next

                            'DeleteItem the two extra coordinates and the extra junctions.
                            RemoveCoordUsingName(startCoord.Name)
                            RemoveCoordUsingName(endCoord.Name)
                            ' The junctions are removed only after the valve has copied the start
                            ' position and elevation and both pipe loops have repointed every
                            ' attached pipe.
                            RemoveJctUsingName(startNode.NameInFile)
                            RemoveJctUsingName(endNode.NameInFile)
                        End If
                    End If
                End If
            Next
        End Sub

    End Class

#End Region

#Region "Enumerations: PipeTypes, ControlTypes, PipeControlType, JunctionTypes, PumpCurveTypes, TankCurveTypes, SpecGeoViewControlTypes, IconTypes, SpecialOutput, EPAExport"

    ''' <summary>
    ''' Enum members take the values 0, 1, 2 and so on in declared order, so inserting or reordering
    ''' a member changes the numbers of the members after it.
    ''' </summary>
    Friend Enum EPA_PipeStatus
        OPEN
        CLOSED
        CV
    End Enum
    Friend Enum EPA_JunctionTypes
        Jct
        Pump
        Reservoir
        Tank
        Valve
        Emitter
    End Enum
    ''' <summary>
    ''' AddValve uses FCV when no type is passed.
    ''' </summary>
    Friend Enum EPA_ValveTypes
        PRV
        PSV
        PBV
        FCV
        TCV
        GPV
        CV
    End Enum

#End Region
End Class
