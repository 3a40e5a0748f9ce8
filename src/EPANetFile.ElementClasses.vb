' Holds the data records for a pipe network: junctions, pipes, pumps, valves, reservoirs, tanks,
' emitters, curves, vertices, labels, time settings and solver options, plus a few shared helpers.
' Two helpers scan JctObj for the largest center coordinates, and another reports whether a string
' fails to parse as a number. Each record class is filled in one call to its set method, and
' EPA_CommonJct links a node's name, number, type and position to the record for its element kind.
' Lists inside records grow one slot at a time with ReDim Preserve. Real entries start at index 1,
' so slot 0 is either never filled or holds the initial placeholder element.
Partial Friend Class EPANetFile

    ''' <summary>
    ''' Finds the largest CenterX by a linear scan over JctObj from index 1 upward; slot 0 is never
    ''' read. JctObj must hold at least two elements, because slot 1 is read before the loop. For
    ''' example, CenterX values 5, 9, 3 at indices 1 to 3 return 9.
    ''' </summary>
    Public Shared Function GetMaxX() As Double
        Dim index As Integer, maxX As Double

        'Initialize maxX
        maxX = JctObj(1).CenterX
        'Loop through each object and compare maxX
        For index = 1 To JctObj.Length - 1
            ' Strict greater-than keeps the first maximum found, and because the loop starts at
            ' the seed index, its first pass compares slot 1 with itself.
            If JctObj(index).CenterX > maxX Then
                maxX = JctObj(index).CenterX
            End If
        Next

        Return maxX
    End Function

    ''' <summary>
    ''' Same scan as GetMaxX but over CenterY, with the same rule that slot 0 is skipped and at
    ''' least two elements must exist.
    ''' </summary>
    Public Shared Function GetMaxY() As Double
        Dim index As Integer, maxY As Double

        'Initialize maxY
        maxY = JctObj(1).CenterY
        'Loop through each object and comparer maxY
        For index = 1 To JctObj.Length - 1
            If JctObj(index).CenterY > maxY Then
                maxY = JctObj(index).CenterY
            End If
        Next

        Return maxY
    End Function

    ''' <summary>
    ''' Returns True for any text that IsNumeric rejects, not only text containing letters, so an
    ''' empty string or "1-2-3" also gives True, while "12.5" gives False and "J12" gives True. No
    ''' return type is declared, so callers receive the Boolean as an Object.
    ''' </summary>
    Public Shared Function HasAlphaCharacters(StringToCheck As String)
        If IsNumeric(StringToCheck) = False Then
            'It has Alpha characters 
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Common node record that pairs identity and map position with references to the
    ''' element-specific records. setCommonJ fills the identity fields, and the set methods that
    ''' follow attach the matching record.
    ''' </summary>
    Friend Class EPA_CommonJct
        Friend Name As String, Number As Integer, Type As EPA_JunctionTypes, X As Double, Y As Double
        Friend jct As EPA_Jct, pump As EPA_Pump, reservoir As EPA_Reservoir, tank As EPA_Tank
        Friend valve As EPA_Valve, emitter As EPA_Emitter, curve As EPA_Curve
        ''' <summary>
        ''' Defaults to False until setDirectionReversed is called, so a node never touched by that
        ''' call reads as not reversed.
        ''' </summary>
        Friend AssignedFlowDirectionReversed As Boolean = False
        Public Sub setCommonJ(NameIn As String, NumberIn As Integer, XIn As Double, YIn As Double, TypeIn As EPA_JunctionTypes)
            Name = NameIn
            Number = NumberIn
            X = XIn
            Y = YIn
            Type = TypeIn
        End Sub

        ''' <summary>
        ''' Moves the node without changing its name, number or type.
        ''' </summary>
        Public Sub setCoord(XIn As Double, YIn As Double)
            X = XIn
            Y = YIn
        End Sub

        ''' <summary>
        ''' Each of these attach methods stores a reference to the caller's object, because the
        ''' record types are classes, so later changes to that object show through this node.
        ''' </summary>
        Public Sub setJct(jctIn As EPA_Jct)
            jct = jctIn
        End Sub

        Public Sub setPump(pumpIn As EPA_Pump)
            pump = pumpIn
        End Sub

        Public Sub setReservoir(reservoirIn As EPA_Reservoir)
            reservoir = reservoirIn
        End Sub

        Public Sub setTank(tankIn As EPA_Tank)
            tank = tankIn
        End Sub

        Public Sub setValve(valveIn As EPA_Valve)
            valve = valveIn
        End Sub

        Public Sub setEmitter(emitterIn As EPA_Emitter)
            emitter = emitterIn
        End Sub

        Public Sub setCurve(curveIn As EPA_Curve)
            curve = curveIn
        End Sub

        Public Sub setDirectionReversed(dirReversed As Boolean)
            AssignedFlowDirectionReversed = dirReversed
        End Sub
    End Class

    ''' <summary>
    ''' Junction record that also keeps a 1-based list of connected pipe names and direction flags,
    ''' grown by AddPipeToJct.
    ''' </summary>
    Friend Class EPA_Jct
        Friend Name As String
        Friend NameInFile As String
        Friend Number As Integer
        Friend Elevation As Double
        Friend BaseDemand As Double
        Friend DemandPattern As Integer
        ''' <summary>
        ''' Count of pipes attached, and also the highest valid index into PipeNames and
        ''' PipeDirection.
        ''' </summary>
        Friend NumPipes As Integer = 0
        ''' <summary>
        ''' Stays Nothing until the first AddPipeToJct, so GetPipeName relies on NumPipes being 0 to
        ''' avoid reading it.
        ''' </summary>
        Private PipeNames As String()
        Private PipeDirection As Integer()

        Public Sub setJunction(NameIn As String, NumberIn As Integer,
                               ElevIn As Double, BaseDIn As Double, DemandPatIn As Integer, NameInFileIn As String)
            Name = NameIn
            NameInFile = NameInFileIn
            Number = NumberIn
            Elevation = ElevIn
            BaseDemand = BaseDIn
            DemandPattern = DemandPatIn
        End Sub

        ''' <summary>
        ''' Increments the count first, then resizes both arrays to that upper bound and writes at
        ''' it. From NumPipes 0, the first call makes each array length 2 and stores at index 1, so
        ''' index 0 is never used and the two arrays always share a length.
        ''' </summary>
        Friend Sub AddPipeToJct(PipeName As String, PipeDir As Integer)
            NumPipes += 1
            ReDim Preserve PipeNames(NumPipes), PipeDirection(NumPipes)
            PipeNames(NumPipes) = PipeName
            PipeDirection(NumPipes) = PipeDir
        End Sub

        ''' <summary>
        ''' Valid indexes run from 1 to NumPipes; anything else, including 0 and any index on a
        ''' junction with no pipes, returns an empty string instead of throwing.
        ''' </summary>
        Friend Function GetPipeName(Index As Integer) As String
            If (Index > 0) And (Index <= NumPipes) Then
                Return PipeNames(Index)
            Else
                Return ""
            End If
        End Function
    End Class

    ''' <summary>
    ''' Link record between two nodes, referenced both by number and by name, with an optional list
    ''' of intermediate drawing vertices.
    ''' </summary>
    Friend Class EPA_Pipe
        Friend Number As Integer
        Friend Name As String
        Friend NameInFile As String
        Friend UpstreamNumber As Integer
        Friend UpstreamName As String
        Friend DownstreamNumber As Integer
        Friend DownstreamName As String
        Friend Length As Double
        Friend Diameter As Double
        Friend Roughness As Double
        Friend MinorLoss As Double
        Friend Status As EPA_PipeStatus
        ''' <summary>
        ''' Starts with one empty slot at index 0, so vertices added by setVertex occupy index 1
        ''' onward and Length is always one more than the vertex count.
        ''' </summary>
        Friend vertices As EPA_Vertex() = New EPA_Vertex(0) {}
        Friend isUpstreamFormerLink As Boolean
        Friend isDownstreamFormerLink As Boolean

        ''' <summary>
        ''' Only the numeric fields are required. Status defaults to OPEN, both former-link flags
        ''' default to False, and every name defaults to an empty string.
        ''' </summary>
        Public Sub setPipe(NumberIn As Integer, upIn As Integer, downIn As Integer,
                      LengthIn As Double, DiamIn As Double, RoughnessIn As Double, LossIn As Double,
                      Optional StatusIn As EPA_PipeStatus = EPA_PipeStatus.OPEN, Optional isUpFormerLink As Boolean = False, Optional isDownFormerLink As Boolean = False,
                      Optional NameIn As String = "", Optional NameInFileIn As String = "",
                      Optional UpstreamNameIn As String = "", Optional DownstreamNameIn As String = "")
            Number = NumberIn
            Name = NameIn
            NameInFile = NameInFileIn
            UpstreamNumber = upIn
            UpstreamName = UpstreamNameIn
            DownstreamNumber = downIn
            DownstreamName = DownstreamNameIn
            Length = LengthIn
            Diameter = DiamIn
            Roughness = RoughnessIn
            MinorLoss = LossIn
            Status = StatusIn
            isUpstreamFormerLink = isUpFormerLink
            isDownstreamFormerLink = isDownFormerLink
        End Sub

        ''' <summary>
        ''' Grows the array by exactly one slot and stores the given vertex at the new last index.
        ''' With a fresh pipe of length 1, the first call makes length 2 and places the vertex at
        ''' index 1, so vertices stay in the order they were added.
        ''' </summary>
        Public Sub setVertex(vertex As EPA_Vertex)
            ReDim Preserve vertices(vertices.Length)
            vertices(vertices.Length - 1) = New EPA_Vertex
            vertices(vertices.Length - 1) = vertex
        End Sub
    End Class
    Friend Class EPA_Coordinate
        Friend Number As Integer
        Friend Name As String
        Friend X As Double
        Friend Y As Double

        Public Sub setCoord(NumberIn As Integer, xIn As Double, yIn As Double, NameIn As String)
            Number = NumberIn
            Name = NameIn
            X = xIn
            Y = yIn
        End Sub
    End Class
    ''' <summary>
    ''' Pump record linking start and end nodes by number and by name. CurveID stays empty unless
    ''' setPump supplies one.
    ''' </summary>
    Friend Class EPA_Pump
        Friend Number As Integer
        Friend Name As String
        Friend StartNode As Integer
        Friend StartNodeName As String
        Friend EndNode As Integer
        Friend EndNodeName As String
        Friend CurveID As String = ""
        ''' <summary>
        ''' Stays False until some caller sets it together with XCoord and YCoord, so readers can
        ''' tell whether those coordinates hold real values.
        ''' </summary>
        Friend PumpCoordinatesSet As Boolean = False
        Friend XCoord As Double
        Friend YCoord As Double
        Friend Elevation As Double

        Public Sub setPump(NumberIn As Integer, StartNodeIn As Integer, EndNodeIn As Integer, CurveIDIn As String, NameIn As String, StartNodeNameIn As String, EndNodeNameIn As String)
            Number = NumberIn
            Name = NameIn
            StartNode = StartNodeIn
            StartNodeName = StartNodeNameIn
            EndNode = EndNodeIn
            EndNodeName = EndNodeNameIn
            CurveID = CurveIDIn
        End Sub
    End Class

    Friend Class EPA_Valve
        Friend Number As Integer
        Friend Name As String
        Friend StartNode As Integer
        Friend StartNodeName As String
        Friend EndNode As Integer
        Friend EndNodeName As String
        Friend Diameter As Double
        Friend ValveType As EPA_ValveTypes
        Friend ValveSetting As Double
        ''' <summary>
        ''' Same role as PumpCoordinatesSet: it marks whether XCoord and YCoord have been assigned.
        ''' </summary>
        Friend ValveCoordinatesSet As Boolean = False
        Friend XCoord As Double
        Friend YCoord As Double
        Friend Elevation As Double

        ''' <summary>
        ''' The valve type defaults to FCV and the names default to empty strings when not given.
        ''' </summary>
        Public Sub setValve(NumberIn As Integer, StartNodeIn As Integer, EndNodeIn As Integer,
                    DiameterIn As Double, ValveSettingIn As Double,
                    Optional ValveTypeIn As EPA_ValveTypes = EPA_ValveTypes.FCV,
                    Optional NameIn As String = "", Optional StartNodeNameIn As String = "", Optional EndNodeNameIn As String = "")
            Number = NumberIn
            Name = NameIn
            StartNode = StartNodeIn
            StartNodeName = StartNodeNameIn
            EndNode = EndNodeIn
            EndNodeName = EndNodeNameIn
            Diameter = DiameterIn
            ValveSetting = ValveSettingIn
            ValveType = ValveTypeIn
        End Sub
    End Class

    Friend Class EPA_Reservoir
        Friend Number As Integer
        Friend Head As Double
        Friend HeadPattern As Integer
        Friend Name As String

        Public Sub setReservoir(NumberIn As Integer, HeadIn As Double, HeadPatIn As Integer, NameIn As String)
            Number = NumberIn
            Head = HeadIn
            HeadPattern = HeadPatIn
            Name = NameIn
        End Sub
    End Class

    Friend Class EPA_Tank
        Friend Number As Integer
        Friend BottomElevation As Double
        Friend InitWaterLvl As Double
        Friend MinWaterLvl As Double
        Friend MaxWaterLvl As Double
        Friend Diameter As Double
        Friend MinVolume As Double
        Friend CurveID As String = ""
        Friend Name As String

        Public Sub setTank(NumberIn As Integer, BottomIn As Double, InitIn As Double, MinWIn As Double, MaxWIn As Double,
                       DiameterIn As Double, MinVolIn As Double, CurveIDIn As String, NameIn As String)
            Number = NumberIn
            BottomElevation = BottomIn
            InitWaterLvl = InitIn
            MinWaterLvl = MinWIn
            MaxWaterLvl = MaxWIn
            Diameter = DiameterIn
            MinVolume = MinVolIn
            CurveID = CurveIDIn
            Name = NameIn
        End Sub
    End Class

    Friend Class EPA_Emitter
        Friend Number As Integer
        Friend FlowCoefficient As Double

        Public Sub setEmitter(NumberIn As Integer, FlowIn As Double)
            Number = NumberIn
            FlowCoefficient = FlowIn
        End Sub
    End Class

    ''' <summary>
    ''' Keeps every time setting as the raw text given, with no parsing into durations. Statistic
    ''' defaults to "None".
    ''' </summary>
    Friend Class EPA_TimeInfo
        Friend Duration As String
        Friend HydroStep As String
        Friend QualStep As String
        Friend PattStep As String
        Friend PattStart As String
        Friend ReportStep As String
        Friend ReportStart As String
        Friend ClockStart As String
        Friend Statistic As String

        Public Sub setTime(DurationIn As String, HydroStepIn As String, QualStepIn As String, PattStepIn As String,
                       PattStartIn As String, ReportStepIn As String, ReportStartIn As String,
                       ClockStartIn As String, Optional StatisticIn As String = "None")
            Duration = DurationIn
            HydroStep = HydroStepIn
            QualStep = QualStepIn
            PattStep = PattStepIn
            PattStart = PattStartIn
            ReportStep = ReportStepIn
            ReportStart = ReportStartIn
            ClockStart = ClockStartIn
            Statistic = StatisticIn
        End Sub
    End Class

    ''' <summary>
    ''' Solver and quality option values, stored as given by setOptions with no range checks.
    ''' </summary>
    Friend Class EPA_Options
        Friend Units As String
        Friend HeadLossModel As String
        Friend SysSpecGrav As Single
        Friend SysViscosity As Single
        Friend Trials As Integer
        Friend Accuracy As Double
        Friend CheckFrequency As Integer
        Friend MaxCheck As Integer
        Friend DampLimit As Integer
        Friend ActionIfUnbalanced As String
        Friend Pattern As Integer
        Friend DemandMult As Single
        Friend EmitterExp As Single
        Friend Quality As String
        Friend Diffusivity As Single
        Friend Tolerance As Double

        Public Sub setOptions(UnitsIn As String, HeadLossModelIn As String, SysSpecGravIn As Single, SysViscosityIn As Single, TrialsIn As Integer,
                          AccuracyIn As Double, CheckFrequencyIn As Integer, MaxCheckIn As Integer, DampLimitIn As Integer, ActionIfUnbalancedIn As String,
                          PatternIn As Integer, DemandMultIn As Single, EmitterExpIn As Single, QualityIn As String, DiffusivityIn As Single, ToleranceIn As Double)
            Units = UnitsIn
            HeadLossModel = HeadLossModelIn
            SysSpecGrav = SysSpecGravIn
            SysViscosity = SysViscosityIn
            Trials = TrialsIn
            Accuracy = AccuracyIn
            CheckFrequency = CheckFrequencyIn
            MaxCheck = MaxCheckIn
            DampLimit = DampLimitIn
            ActionIfUnbalanced = ActionIfUnbalancedIn
            Pattern = PatternIn
            DemandMult = DemandMultIn
            EmitterExp = EmitterExpIn
            Quality = QualityIn
            Diffusivity = DiffusivityIn
            Tolerance = ToleranceIn
        End Sub
    End Class

    ''' <summary>
    ''' Curve record holding X and Y points in two parallel arrays that start with one slot at index
    ''' 0.
    ''' </summary>
    Friend Class EPA_Curve
        Friend CurveID As String
        Friend Type As String
        Friend XType As String
        Friend YType As String
        Friend XValues As Double() = New Double(0) {}
        Friend YValues As Double() = New Double(0) {}

        ''' <summary>
        ''' Adds one slot to both arrays so they stay the same length. It must be called before
        ''' setPair writes to a new index: a fresh curve has only index 0, and after one addPair,
        ''' index 1 becomes valid.
        ''' </summary>
        Public Sub addPair()
            ReDim Preserve XValues(XValues.Length)
            ReDim Preserve YValues(YValues.Length)
        End Sub

        ''' <summary>
        ''' Writes into existing slots only and never resizes, so an index at or past the current
        ''' Length throws.
        ''' </summary>
        Public Sub setPair(i As Integer, x As Double, y As Double)
            XValues(i) = x
            YValues(i) = y
        End Sub
    End Class

    Friend Class EPA_Vertex
        Friend Number As Integer
        Friend X As Double
        Friend Y As Double

        Public Sub setVertex(NumberIn As Integer, XIn As Double, YIn As Double)
            Number = NumberIn
            X = XIn
            Y = YIn
        End Sub
    End Class

    ''' <summary>
    ''' A free text annotation placed at a map position.
    ''' </summary>
    Friend Class EPA_Label
        Friend X As Double
        Friend Y As Double
        Friend Text As String

        Public Sub setLabel(XIn As Double, YIn As Double, TextIn As String)
            X = XIn
            Y = YIn
            Text = TextIn
        End Sub
    End Class
    Partial Friend Class EPA_Info

        Friend Property cancel As Boolean
    End Class

End Class
