' Builds composite pump-versus-system curve data for a group of pumps that act together in series
' or in parallel. The main function checks that every selected pump has a usable curve. It then
' gathers each pump's density, speed and unit factors into a dictionary keyed by tag, sweeps flow,
' and sums or averages the pumps' pressure rise into one plotted series, optionally reduced by
' station piping losses. Each stage appends readable trace text to the instruction's
' CurveExplanation builder. A private helper sweeps pressure instead, finding each pump's flow at
' fixed heads to produce composite flow and per-pump flow split factors.
Imports System.Text

Partial Module AFTGraphFunctions
    ''' <summary>
    ''' Returns an empty list when there are no pumps, when no pump has a curve, or when only some
    ''' do; in the last case it also records an error message for the graph form.
    ''' </summary>
    Public Function BuildPvSSeries_MultiPump_CompositePumpCurve(ByVal Instruction As AFTGraphInstruction_PumpvSystem, ByVal ShowCatalog As Boolean, ByVal ShowCorrected As Boolean) _
    As List(Of AFTSeries)

        Dim ReturnVec As New List(Of AFTSeries)

        Dim NumPumpsInCurve As Integer = Instruction.PumpCurveSetByTag.Count

        Dim NumCurvePoints As Integer

        ' NumCurvePoints is read only when pumps exist, because the empty case returns before any
        ' curve math.
        If NumPumpsInCurve = 0 Then
            Return ReturnVec
        Else
            NumCurvePoints = Instruction.NumberOfPointsPerCurve
        End If

        Dim RelationshipText As String = ""

        Dim RelationshipIdx As Integer
        Dim MinFlowFactor, MaxFlowFactor, PumpFlowFactor As Single
        Dim FlowStep As Single

        ' Any curve type other than Parallel is handled as Series; RelationshipIdx 0 or 1 then
        ' drives the flow range and composite rules below.
        If Instruction.PumpSysCurveType = AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.Parallel Then
            RelationshipIdx = 1
            RelationshipText = "Parallel"
        Else
            RelationshipIdx = 0
            RelationshipText = "Series"
        End If
        Instruction.CurveExplanation.Append(vbCr & "Number of " & PumpTypeText & "s in Composite Curve = " & NumPumpsInCurve)
        Instruction.CurveExplanation.Append(vbCr & PumpTypeText & " Relationship: " & RelationshipText)
        Instruction.CurveExplanation.Append(vbCr & PumpTypeText & "s included in curve:")

        Dim PumpWorkingDataByTag As Dictionary(Of Integer, PvS_PumpWorkingData)
        PumpWorkingDataByTag = New Dictionary(Of Integer, PvS_PumpWorkingData)

        Dim PumpTag As Integer
        Dim PumpData As PvS_PumpWorkingData
        Dim WorkingData As PvS_PumpWorkingData

        ' Iterates the instruction's tag set, so every later dictionary lookup by these tags finds
        ' an entry.
        For Each PumpTag In Instruction.PumpCurveSetByTag.Keys
            PumpData = New PvS_PumpWorkingData
            With PumpData
                .PumpIndex = JctIndexFromTag(PumpTag)
                If GlobalDeclarations.EnableMisaVoFeatures Then
                    .PumpStationInfo = Instruction.GetPumpStationData(PumpTag)
                End If
            End With
            Instruction.CurveExplanation.Append(vbCr & vbTab & JctObj(PumpData.PumpIndex).NumberAndName(True, 1, True))
            PumpWorkingDataByTag.Add(PumpTag, PumpData)
        Next
        '
        ' check if all pumps have pump curves
        '
        Dim NumPumpsWithCurves As Integer = 0
        For Each PumpTag In PumpWorkingDataByTag.Keys
            ' A pump counts as lacking a curve if its tag maps to junction index 0, if it is an
            ' AutoFill pump, or if its CurrentConfig is not positive.
            If PumpWorkingDataByTag(PumpTag).PumpIndex = 0 OrElse JctObj(PumpWorkingDataByTag(PumpTag).PumpIndex).JPump.PumpType = JunctionPump.PumpTypeEnum.AutoFill OrElse JctObj(PumpWorkingDataByTag(PumpTag).PumpIndex).JPump.CurrentConfig <= 0 Then
                Continue For
            End If
            NumPumpsWithCurves = NumPumpsWithCurves + 1
        Next PumpTag
        ' Both exits return the still-empty list, so a partial selection never yields a misleading
        ' curve.
        If NumPumpsWithCurves = 0 Then
            Return ReturnVec
        ElseIf NumPumpsWithCurves <> NumPumpsInCurve Then
            Dim S As String = "Not all selected " & PumpTypeText & "s have " & PumpTypeText & " curves so a graph can not be generated"
            GlobalDeclarations.FORMGraph.ErrorMessages.Add(S)
            Return ReturnVec
        End If
        RelationshipText = ""


        ' The composite curve is plotted only when no selected pump is an ElectricPump; otherwise
        ' the function still writes the operating points but returns no series.
        Dim PlottingMultiPumps As Boolean = PumpWorkingDataByTag.Count > 0
        For Each PumpTag In Instruction.PumpCurveSetByTag.Keys
            If JctObj(PumpWorkingDataByTag(PumpTag).PumpIndex).JPump.PumpType = JunctionPump.PumpTypeEnum.ElectricPump Then
                PlottingMultiPumps = False
                Exit For
            End If
        Next PumpTag

        For Each PumpTag In PumpWorkingDataByTag.Keys
            WorkingData = PumpWorkingDataByTag(PumpTag)
            With WorkingData
                ' Density comes from the pump's first connected pipe and is reused both for the
                ' head-to-pressure factor and for every CompressorDP call in the sweep.
                .RhoLocal = DensityStaticInPipe(JctObj(.PumpIndex).PipeIndex(1), 2)
                .HToP = .RhoLocal * SystemData.Gravity * 0.0069444438888889
                .Speed = GetPumpSpeedLocal(.PumpIndex, False)
            End With
        Next PumpTag

        RelationshipText = "Curves shown as:"
        RelationshipText &= vbCr & vbTab & PressureParameterText(Instruction.PressureType, 0, 0, False) & " in " & Instruction.PressureUnits & " vs."
        RelationshipText &= vbCr & vbTab & FlowParameterText(Instruction.FlowType, 0) & " in " & Instruction.FlowUnits
        Instruction.CurveExplanation.Append(vbCr & RelationshipText)

        '
        ' set number of points per curve and the flow rate for each point on the curve
        '
        Select Case RelationshipIdx
            ' In series the same flow passes through each pump, so the range is used as given; in
            ' parallel the range is split evenly. For example, 0 to 300 with 3 pumps gives 0 to
            ' 100 per pump.
            Case 0
                MinFlowFactor = Instruction.FlowRange.Item2
                MaxFlowFactor = Instruction.FlowRange.Item3
            Case 1
                MinFlowFactor = Instruction.FlowRange.Item2 / NumPumpsInCurve
                MaxFlowFactor = Instruction.FlowRange.Item3 / NumPumpsInCurve
            Case Else
        End Select
        ' With 0 to 100 and 11 points, FlowStep is 10.
        FlowStep = (MaxFlowFactor - MinFlowFactor) / (NumCurvePoints - 1)
        ' This shifts the sweep off zero flow, so the first point sits one step above the range
        ' minimum and every later point moves up by one step as well.
        If MinFlowFactor = 0 And Not GlobalDeclarations.EnableMisaVoFeatures Then
            MinFlowFactor = FlowStep
        End If

        ' ----------------------------------------------
        ' Set up additional parameters needed for graph
        '
        For Each PumpTag In PumpWorkingDataByTag.Keys
            ' Must run before the loops below, which read each entry's FactorFlowToMDot,
            ' FactorDPFromPSID and FlowSplitFactor.
            GetPumpConversionFactors(Instruction, PumpWorkingDataByTag(PumpTag), PumpFlowFactor)
        Next PumpTag

        Instruction.CurveExplanation.Append(vbCr & "Operating point for each pump:")
        Dim flows(MaxJctIndex) As Double
        Dim pressures(MaxJctIndex) As Double
        Dim CurveFlowValues, CurveDPValues As Single
        For Each PumpTag In Instruction.PumpCurveSetByTag.Keys
            ' Operating point for each pump

            WorkingData = PumpWorkingDataByTag(PumpTag)
            RelationshipText = vbTab & JctObj(WorkingData.PumpIndex).NumberAndName(True, 1, True)

            ' The output arrays are indexed by junction index, so each pump's value is picked out
            ' by its PumpIndex after the fill.
            ReDim flows(MaxJctIndex)
            Select Case Instruction.FlowType
                Case GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW
                    GetJctOutputVars(flows, OutputParameterTypeEnum.PumpFlowI, Instruction.FlowUnits, 0, True)
                Case GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW
                    GetJctOutputVars(flows, OutputParameterTypeEnum.PumpFlowM, Instruction.FlowUnits, 0, True)
            End Select
            CurveFlowValues = flows(WorkingData.PumpIndex)
            RelationshipText &= vbTab & FormattedNumber(CurveFlowValues, CurveFlowValues, CurveFlowValues) & " " & Instruction.FlowUnits

            Select Case Instruction.PressureType
                Case GlobalDeclarations.PressureTypeEnum.TYPE_HGL
                    GetJctOutputVars(pressures, OutputParameterTypeEnum.head, Instruction.PressureUnits, 0, True)
                Case GlobalDeclarations.PressureTypeEnum.TYPE_PRESSURE
                    GetJctOutputVars(pressures, OutputParameterTypeEnum.Pressure, Instruction.PressureUnits, 0, True)
            End Select
            ' The returned junction pressure value is negated so the reported operating pressure
            ' rise is positive.
            CurveDPValues = -pressures(WorkingData.PumpIndex)
            RelationshipText &= vbTab & FormattedNumber(CurveDPValues, CurveDPValues, CurveDPValues) & " " & Instruction.PressureUnits

            ' FlowSplitFactor is a fraction, so 0.5 is reported as 50 percent.
            RelationshipText &= vbTab & "Percent of total flow = " & FormattedNumber(WorkingData.FlowSplitFactor * 100, WorkingData.FlowSplitFactor * 100, WorkingData.FlowSplitFactor * 100)
            Instruction.CurveExplanation.Append(vbCr & RelationshipText)
        Next PumpTag
        Instruction.CurveExplanation.AppendLine()

        ' --------------------------------
        ' Composite pump curve explanation
        '
        If PlottingMultiPumps Then
            Instruction.CurveExplanation.AppendLine()
            Instruction.CurveExplanation.Append(vbCr & "PLOTTING " & PumpTypeText.ToUpper & " CURVE")
            Instruction.CurveExplanation.AppendLine()
        End If

        ' ---------------
        ' Get curve data and apply to the serires
        '
        Dim CurveDP As Single = 0
        Dim MaxCurveDP As Single = 0
        If PlottingMultiPumps Then
            Dim ReportedFlowValues, ReportedDPValues, CorrectedDPValues As New List(Of Single)
            For i = 1 To NumCurvePoints
                ' Point i sits (i - 1) steps above MinFlowFactor and is a per-pump flow in graph
                ' units.
                Dim BaseFlow As Single = (i - 1) * FlowStep + MinFlowFactor

                Dim CompositeDP As Single = 0
                Dim CompositeCorrectedDP As Single = 0
                Dim PumpFlow, StationLossdP As Single
                For Each PumpTag In PumpWorkingDataByTag.Keys
                    WorkingData = PumpWorkingDataByTag(PumpTag)
                    With WorkingData
                        ' Converts the graph flow to the CompressorDP flow basis and scales the
                        ' psid result into graph pressure units; a negative rise past the curve's
                        ' end is clamped to zero.
                        .DP = CompressorDP(.PumpIndex, BaseFlow * .FactorFlowToMDot, True, .Speed, False, False, .RhoLocal) * .FactorDPFromPSID
                        If .DP < 0 Then
                            .DP = 0
                        End If
                        CompositeDP = CompositeDP + .DP
                        ' With an even split of 1/N, this equals BaseFlow; an uneven split scales
                        ' each pump's reported flow up or down from it.
                        PumpFlow = (.FlowSplitFactor * NumPumpsInCurve) * (BaseFlow)
                        RelationshipText = PumpTypeText & " " & JctObj(.PumpIndex).NumberAndName(True, 1, True)
                        RelationshipText &= ", Flow =" & FormattedNumber(PumpFlow, PumpFlow, PumpFlow) & " " & Instruction.FlowUnits
                        RelationshipText &= ", Pressure/Head =" & FormattedNumber(.DP, .DP, .DP) & " " & Instruction.PressureUnits
                        Instruction.CurveExplanation.Append(vbCr & RelationshipText)
                        ' CompositeDP has already taken the uncorrected value. Only the corrected
                        ' total subtracts the station piping loss, looked up at the pump's mass
                        ' flow. Without the feature switch, the corrected total stays zero.
                        If GlobalDeclarations.EnableMisaVoFeatures And ShowCorrected Then
                            StationLossdP = Instruction.GetPumpStationData(PumpTag).PumpStationPipingdP.GetInterpolatedValue((.FlowSplitFactor * NumPumpsInCurve) * (BaseFlow) * .FactorFlowToMDot, 1, True, False, 0)
                            .DP = .DP - StationLossdP * .FactorDPFromPSID
                            CompositeCorrectedDP = CompositeCorrectedDP + .DP
                            RelationshipText = "  " & PumpTypeText & " Station Piping Loss = " & FormattedNumber(StationLossdP, StationLossdP, StationLossdP) & " psid (" & FormattedNumber(StationLossdP * .FactorDPFromPSID, StationLossdP * .FactorDPFromPSID, StationLossdP * .FactorDPFromPSID) & " " & Instruction.PressureUnits
                            RelationshipText &= ") @ " & FormattedNumber(PumpFlow * .FactorFlowToMDot, PumpFlow * .FactorFlowToMDot, PumpFlow * .FactorFlowToMDot) & " lbm/s (" & FormattedNumber(PumpFlow, PumpFlow, PumpFlow) & " " & Instruction.FlowUnits & ")"
                            Instruction.CurveExplanation.Append(vbCr & RelationshipText)
                        End If
                    End With
                Next PumpTag

                Dim CompositeFlow As Single
                ' In series, pressures add at a common flow. For 2 pumps giving 100 and 90 at 50,
                ' the point is (50, 190).
                Select Case RelationshipIdx
                    Case 0
                        CompositeFlow = BaseFlow
                        CurveFlowValues = BaseFlow
                        CompositeDP = CompositeDP
                    ' In parallel, flows add and the pressure is averaged. The same pumps give
                    ' (100, 95), and BaseFlow is rescaled so the trace shows the composite flow.
                    Case 1
                        CompositeDP = CompositeDP / NumPumpsInCurve
                        CurveFlowValues = NumPumpsInCurve * BaseFlow
                        CompositeCorrectedDP = CompositeCorrectedDP / NumPumpsInCurve
                        BaseFlow = NumPumpsInCurve * BaseFlow
                End Select

                RelationshipText = "Graphed Data Point #" & i & " Composite " & PumpTypeText & " Flow = " & FormattedNumber(BaseFlow, BaseFlow, BaseFlow)
                RelationshipText &= vbCr & "Graphed Data Point #" & i & " Composite " & PumpTypeText & " Pressure/Head = " & FormattedNumber(CompositeDP, CompositeDP, CompositeDP)
                Instruction.CurveExplanation.Append(vbCr & RelationshipText)
                If ShowCorrected Then
                    RelationshipText = "  Corrected Data Point #" & i & " Composite " & PumpTypeText & " Flow = " & FormattedNumber(CurveFlowValues, CurveFlowValues, CurveFlowValues) & " " & Instruction.FlowUnits
                    RelationshipText &= ", " & PumpTypeText & " Pressure/Head = " & FormattedNumber(CompositeCorrectedDP, CompositeCorrectedDP, CompositeCorrectedDP) & " " & Instruction.PressureUnits
                    Instruction.CurveExplanation.Append(vbCr & RelationshipText)
                End If
                Instruction.CurveExplanation.AppendLine()

                ReportedFlowValues.Add(CurveFlowValues)
                ReportedDPValues.Add(CompositeDP)
                MaxCurveDP = CommonNumbers.Maximum(CompositeDP, MaxCurveDP)


                If ShowCorrected Then
                    CorrectedDPValues.Add(CompositeCorrectedDP)
                End If
            Next

            ' When ShowCorrected is set, only the corrected series is returned, even if
            ' ShowCatalog is also set. Both series share the same flow list.
            If ShowCatalog And Not ShowCorrected Then
                Dim NewSeries As New AFTSeries("", ReportedFlowValues, ReportedDPValues, Nothing, GraphTypeEnum.PumpVsSystemCurve, 1)
                NewSeries.Name = "Composite " & PumpTypeText & " Curve (All)"
                ReturnVec.Add(NewSeries)
            End If

            If ShowCorrected Then
                Dim NewSeries As New AFTSeries("", ReportedFlowValues, CorrectedDPValues, Nothing, GraphTypeEnum.PumpVsSystemCurve, 1)

                NewSeries.Name = "Composite " & PumpTypeText & " Curve Corrected (All)"
                ReturnVec.Add(NewSeries)
            End If
        End If

        Graph.FormGraphCancel.DisplayStatus("", True)

        Return ReturnVec
    End Function
    ''' <summary>
    ''' Returns an empty list after the status call; no efficiency series is built.
    ''' </summary>
    Public Function BuildPvSSeries_MultiPump_EfficiencyCurve(ByVal Instruction As AFTGraphInstruction_PumpvSystem) As List(Of AFTSeries)
        Dim ReturnVec As New List(Of AFTSeries)

        Graph.FormGraphCancel.DisplayStatus("", True)

        Return ReturnVec
    End Function

    ''' <summary>
    ''' The result holds one Y group of average head plus one group per pump holding that pump's
    ''' flow split factor. All groups are keyed on composite flow.
    ''' </summary>
    Private Function GetCompositeCurveRawData(ByVal PumpWorkingDataByTag As Dictionary(Of Integer, PvS_PumpWorkingData), ByRef Instruction As AFTGraphInstruction_PumpvSystem, ByRef ErrFlag As Boolean, ByVal GetCorrectedCurve As Boolean) As RawDataSet
        Dim AddStr As StringBuilder = Instruction.CurveExplanation

        Dim ReturnVec As New RawDataSet
        ' Groups are 1-based: group 1 is the head curve, and groups 2 through Count + 1 follow the
        ' dictionary's key order.
        ReturnVec.ResetNumYGroups(PumpWorkingDataByTag.Count + 1)

        Dim CorrectedVec As New RawDataSet
        If GetCorrectedCurve Then
            CorrectedVec.ResetNumYGroups(PumpWorkingDataByTag.Count + 1)
        End If

        ' A composite needs at least two pumps; with fewer, the log is written and empty groups
        ' are returned.
        If PumpWorkingDataByTag.Count <= 1 Then
            CommonFiles.WriteLog()
            Return ReturnVec
        End If
        ' The arrays are declared with upper bound MaxNumPts, giving 201 pressure levels from 0 to
        ' MaxNumPts.
        Const MaxNumPts As Integer = 200
        '
        ' Create the composite curve based upon all pumps in the pump / system curve.
        '
        Dim CompositeFlow(MaxNumPts), BasePumpFlow(MaxNumPts) As Single
        Dim TestFlow As New Dictionary(Of Integer, Single())
        Dim FlowSplitFactor As New Dictionary(Of Integer, Single())
        Dim ShowValues As New Dictionary(Of Integer, Single)
        Dim PumpTag As Integer
        Dim WorkingData As PvS_PumpWorkingData


        For Each PumpTag In PumpWorkingDataByTag.Keys
            TestFlow.Add(PumpTag, New Single(MaxNumPts) {})
            FlowSplitFactor.Add(PumpTag, New Single(MaxNumPts) {})
            ShowValues.Add(PumpTag, 0)
        Next PumpTag


        AddStr.AppendLine().AppendLine().AppendLine("*** Creating " & If(GetCorrectedCurve, "Corrected ", "") & "Composite " & PumpTypeText & " Curve ***")
        AddStr.AppendLine().Append("Shutoff Pressure/Head")

        Dim MaxPressureHead As Single = 0

        ' Each pump's shutoff rise (zero flow) is stored in ShowValues, and the largest one sets
        ' the top of the pressure sweep.
        For Each PumpTag In PumpWorkingDataByTag.Keys
            WorkingData = PumpWorkingDataByTag(PumpTag)
            With WorkingData
                Dim dP As Single = CompressorDP(.PumpIndex, 0, True, .Speed)
                ShowValues(PumpTag) = dP
                AddStr.Append(vbCr & vbLf & vbTab & JctObj(.PumpIndex).NumberAndName(True, 1, True) & "  " & FormattedNumber(dP, dP, dP) & " psid (" & FormattedNumber(dP * .FactorDPFromPSID, dP * .FactorDPFromPSID, dP * .FactorDPFromPSID) & ")")
                MaxPressureHead = CommonNumbers.Maximum(MaxPressureHead, dP)
            End With
        Next PumpTag

        ' Starts at 1 so the first, highest-pressure row always counts the pumps that cannot reach
        ' that pressure.
        Dim ForceZeroCount As Integer = 1

        '  write Component Flow Split Factors
        AddStr.AppendLine().AppendLine().Append("dP(psid), [mdot, split" & If(GetCorrectedCurve, ", dPmod]", "]") & "CompFlow (graph units), CompHead (graph units)")

        Dim PressureHead As Single
        ' Sweeps from highest head down. With a maximum shutoff of 100 psid, n = 150 gives 75
        ' psid.
        For n As Integer = MaxNumPts To 0 Step -1
            PressureHead = n / MaxNumPts * MaxPressureHead
            For Each PumpTag In PumpWorkingDataByTag.Keys
                WorkingData = PumpWorkingDataByTag(PumpTag)
                ' At its own shutoff a pump delivers zero flow; above it the pump cannot deliver,
                ' and -1 marks it as inactive for that row.
                If NearRealNumbers(ShowValues(PumpTag), PressureHead, 0.99999) Then
                    TestFlow(PumpTag)(n) = 0
                ElseIf PressureHead >= ShowValues(PumpTag) Then
                    TestFlow(PumpTag)(n) = -1
                Else
                    If n = MaxNumPts Then
                        TestFlow(PumpTag)(n) = FindPumpFlowForGivenDP(WorkingData.PumpIndex, WorkingData.Speed, PressureHead, ErrFlag)
                    Else
                        ' Below the top row, the flow found one level higher is passed in as a
                        ' starting guess. The corrected case also passes the station piping loss
                        ' table.
                        If GetCorrectedCurve Then
                            TestFlow(PumpTag)(n) = FindPumpFlowForGivenDP(WorkingData.PumpIndex, WorkingData.Speed, PressureHead, ErrFlag, TestFlow(PumpTag)(n + 1), GetCorrectedCurve, Instruction.GetPumpStationData(PumpTag).PumpStationPipingdP)
                        Else
                            TestFlow(PumpTag)(n) = FindPumpFlowForGivenDP(WorkingData.PumpIndex, WorkingData.Speed, PressureHead, ErrFlag, TestFlow(PumpTag)(n + 1))
                        End If
                    End If
                End If
                ' Accumulates the row's head converted by each pump's factor; dividing by the pump
                ' count below turns it into the average head in graph units.
                BasePumpFlow(n) = BasePumpFlow(n) + PressureHead * WorkingData.FactorDPFromPSID
                If TestFlow(PumpTag)(n) > 0 Then
                    ' Only positive flows add to the composite, so inactive (-1) and shutoff (0)
                    ' pumps contribute nothing.
                    CompositeFlow(n) = CompositeFlow(n) + TestFlow(PumpTag)(n) / WorkingData.FactorFlowToMDot
                End If
            Next
            BasePumpFlow(n) = BasePumpFlow(n) / PumpWorkingDataByTag.Count

            ' As pressure falls, a pump can only turn from inactive to active, so once a row has
            ' no inactive pumps, later rows cannot either and recounting stops.
            If ForceZeroCount > 0 Then
                ForceZeroCount = 0
                For Each PumpTag In PumpWorkingDataByTag.Keys
                    If TestFlow(PumpTag)(n) < 0 Then
                        ForceZeroCount = ForceZeroCount + 1
                    End If
                Next PumpTag
            End If

            Dim First As Boolean = True
            Dim DataString As String = ""
            For Each PumpTag In PumpWorkingDataByTag.Keys
                WorkingData = PumpWorkingDataByTag(PumpTag)
                If TestFlow(PumpTag)(n) < 0 Then
                    FlowSplitFactor(PumpTag)(n) = -1
                Else
                    ' At zero composite flow the active pumps share equally. For example, with 3
                    ' pumps and 1 inactive, each active pump gets 1/2.
                    If CompositeFlow(n) = 0 Then
                        FlowSplitFactor(PumpTag)(n) = 1 / (PumpWorkingDataByTag.Count - ForceZeroCount)
                    ElseIf PumpWorkingDataByTag.Count - ForceZeroCount = 1 Then
                        FlowSplitFactor(PumpTag)(n) = 1
                    Else
                        ' The split factor is the pump's share of composite flow in graph units;
                        ' flows of 30 and 10 give 0.75 and 0.25.
                        FlowSplitFactor(PumpTag)(n) = TestFlow(PumpTag)(n) / WorkingData.FactorFlowToMDot / CompositeFlow(n)
                    End If
                End If
                DataString &= If(First, "", ",    ") & TestFlow(PumpTag)(n).ToString() & ", " & FlowSplitFactor(PumpTag)(n).ToString()
                If GetCorrectedCurve Then
                    DataString &= ", " & Instruction.GetPumpStationData(PumpTag).PumpStationPipingdP.GetInterpolatedValue(TestFlow(PumpTag)(n), 1, True, False, 0).ToString()
                End If
                First = False
            Next

            DataString &= ",    " & CompositeFlow(n).ToString() & ", " & BasePumpFlow(n).ToString()
            AddStr.Append(vbCr & vbLf & DataString)
        Next
        '
        ' place data in RENVEVIAGraph in descending order
        '
        ReturnVec.ClearAllXYData()
        ' Points are added from index MaxNumPts down to 0, that is, from the highest head to zero
        ' head, as composite flow grows.
        Dim i As Integer = MaxNumPts
        Do
            ReturnVec.AddXYData(CompositeFlow(i), BasePumpFlow(i), 1, 0, False)
            Dim n As Integer = 1
            For Each PumpTag In PumpWorkingDataByTag.Keys
                ' Each pump's split factor goes to its own group, numbered from 2 in the same
                ' dictionary order used for ResetNumYGroups.
                ReturnVec.AddXYData(CompositeFlow(i), FlowSplitFactor(PumpTag)(i), n + 1, -1, False)
                n += 1
            Next
            i -= 1
        Loop While i >= 0


        Return ReturnVec
    End Function
End Module
