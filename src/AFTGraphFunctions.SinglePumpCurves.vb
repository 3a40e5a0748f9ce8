' Builds the flow-versus-pressure graph series for a single pump or compressor junction, one set
' per speed cycle requested in a pump-versus-system graph instruction. The main function converts
' units, steps through an evenly spaced flow grid, and calls CompressorDP at each point to get a
' pressure rise. When a corrected curve is asked for, it also subtracts an interpolated
' pump-station piping loss. Each point is written to the instruction's explanation text and fed
' cumulatively into the instruction's AOR/POR processor. The efficiency-curve function sets up the
' same speed, flow grid and unit factors.
Partial Module AFTGraphFunctions


    ''' <summary>
    ''' Returns series only when the junction's PumpType is zero or below; for any other type the
    ''' loop is skipped and an empty list comes back. Each speed cycle yields one uncorrected
    ''' series, and also a corrected series when Corrected is among its plot types.
    ''' </summary>
    Public Function BuildPvSSeries_SinglePump_PumpCurve(ByVal Instruction As AFTGraphInstruction_PumpvSystem, ByVal PumpTag As Integer) As List(Of AFTSeries)
        BuildPvSSeries_SinglePump_PumpCurve = New List(Of AFTSeries)
        Dim JctNum As Integer
        Dim Line As String

        JctNum = JctIndexFromTag(PumpTag)

        ' This flag alone decides whether any curve is generated below.
        Dim PlotCompressorCurve As Boolean = GlobalDeclarations.JctObj(JctNum).JPump.PumpType <= 0

        Dim PumpCurveSet As AFTGraphInstruction_PumpvSystem.PumpSystemCurveSeriesSet = Instruction.PumpCurveSetByTag(PumpTag)

        Dim JctInformation As GraphData_Form.JctInfo = Instruction.GetPumpData(PumpTag)

        ' Static density in the junction's first connected pipe; it converts between volumetric
        ' and mass flow in both factors below.
        Dim rhostatic As Single = SOLVMOD2.DensityStaticInPipe(JctObj(JctNum).PipeIndex(1), 2)

        Dim flowconv As Single
        Dim PumpNum As Integer = 0

        Dim MinFlow As Single = Instruction.FlowRange.Item2
        Dim MaxFlow As Single = Instruction.FlowRange.Item3
        ' Dividing by N rather than N-1 makes the grid span reach MaxFlow only when MinFlow is
        ' shifted. For example, with 0 to 100 and 10 points the increment is 10 and MinFlow
        ' becomes 10, giving points 10, 20, …, 100.
        Dim FlowIncrement As Single = (MaxFlow - MinFlow) / (Instruction.NumberOfPointsPerCurve)

        ' Unless EnableMisaVoFeatures is set, zero flow is never evaluated and the curve starts
        ' one step in.
        If MinFlow = 0 And Not GlobalDeclarations.EnableMisaVoFeatures Then
            MinFlow = FlowIncrement
        End If

        ' When flowconv stays 0, the runout divisions below give infinity, or NaN for a zero
        ' runout. With either value the runout clamp never fires and every point is kept as
        ' computed.
        If GlobalDeclarations.JctObj(JctNum).JPump.FlowUnits = "none" Then
            flowconv = 0
        Else
            ' Pump flow type 0 is handled as volumetric and 1 as mass. Any other value leaves
            ' flowconv at 0, with the same effect as "none".
            Select Case GlobalDeclarations.JctObj(JctNum).JPump.FlowType
                Case 0
                    Select Case Instruction.FlowType
                        Case GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW
                            flowconv = Convert_From_CFS(GlobalDeclarations.JctObj(JctNum).JPump.FlowUnits) * Convert_To_CFS(Instruction.FlowUnits)
                        Case GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW
                            flowconv = Convert_From_CFS(GlobalDeclarations.JctObj(JctNum).JPump.FlowUnits) * (Convert_To_lbm_s(Instruction.FlowUnits) / rhostatic)
                    End Select
                Case 1
                    Select Case Instruction.FlowType
                        Case GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW
                            flowconv = Convert_from_lbm_s(GlobalDeclarations.JctObj(JctNum).JPump.FlowUnits) * (Convert_To_CFS(Instruction.FlowUnits) * rhostatic)
                        Case GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW
                            flowconv = Convert_from_lbm_s(GlobalDeclarations.JctObj(JctNum).JPump.FlowUnits) * Convert_To_lbm_s(Instruction.FlowUnits)
                    End Select
                Case Else
            End Select
        End If

        Dim FlowConversion As Single
        ' FlowConversion turns a graph flow into mass flow, which the station piping note labels
        ' lbm/s. Volumetric units go to cfs and are then multiplied by density.
        Select Case Instruction.FlowType
            Case GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW
                FlowConversion = Convert_To_CFS(Instruction.FlowUnits) * rhostatic
            Case GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW
                FlowConversion = Convert_To_lbm_s(Instruction.FlowUnits)
            Case Else
        End Select

        Dim PressureConversion As Single
        ' Factor from the base pressure unit (the unit the station loss is printed in) to the
        ' graph's pressure unit; every computed pressure is multiplied by it.
        PressureConversion = ConvertPressure(1, "", Instruction.PressureUnits)

        If PlotCompressorCurve Then
            ' Each key is one speed cycle, and its list holds the plot types wanted for that
            ' cycle: the curve speed, AOR, POR and Corrected.
            Dim CurvesToPlot As Dictionary(Of Integer, List(Of AFTGraphInstruction_PumpvSystem.PlotType)) = PumpCurveSet.GetCurvesToPlotByLoop(JctNum)
            For Each PumpSpeedCycle As Integer In CurvesToPlot.Keys
                Dim PlotCurveAtMin As Boolean = CurvesToPlot(PumpSpeedCycle).Contains(AFTGraphInstruction_PumpvSystem.PlotType.AOR)
                Dim PlotCurveAtMax As Boolean = CurvesToPlot(PumpSpeedCycle).Contains(AFTGraphInstruction_PumpvSystem.PlotType.POR)
                ' The first entry alone picks the speed case, so an empty list for a key would
                ' throw here.
                Dim CurvePlotType As AFTGraphInstruction_PumpvSystem.PlotType = CurvesToPlot(PumpSpeedCycle)(0)

                Dim FlowList As List(Of Single) = New List(Of Single)
                Dim PressureList As List(Of Single) = New List(Of Single)
                Dim FlowListForCorrectedData As List(Of Single) = New List(Of Single)
                Dim PressureListForCorrectedData As List(Of Single) = New List(Of Single)
                ' VB locals declared inside a loop without an initializer keep their values from
                ' the previous pass. LastValidPressure and SuppressAboveMaxFlow therefore carry
                ' over from the prior speed cycle rather than restarting at 0.
                Dim UnaffectedByMaxFlag As Boolean
                Dim SuppressAboveMaxFlow As Single
                Dim LastValidPressure As Single
                Dim SpeedFraction As Single
                Dim AORPORSpeed As Graph.AORPORProcessor.PumpSpeedEnum
                Dim NotGreaterThanRunoutCorrected As Single
                Dim NotGreaterThanRunout As Boolean
                Dim AvgPressureAtMax As Single
                Dim Flow As Single
                Dim Pressure As Single
                Dim Series As AFTSeries


                Select Case CurvePlotType
                    Case AFTGraphInstruction_PumpvSystem.PlotType.CurveAt100
                        SpeedFraction = 1
                        AORPORSpeed = Graph.AORPORProcessor.PumpSpeedEnum.FullSpeed
                        ' The runout flow is stored in the pump's own units, so it is divided into
                        ' graph units and then scaled linearly by speed. For example, runout 200
                        ' with flowconv 2 at speed 0.8 gives a cap of 80.
                        NotGreaterThanRunoutCorrected = GlobalDeclarations.JctObj(JctNum).JPump.PumpConfig(GlobalDeclarations.JctObj(JctNum).JPump.CurrentConfig).RunoutFlow / flowconv * SpeedFraction
                    Case AFTGraphInstruction_PumpvSystem.PlotType.CurveAtMin
                        ' A minimum speed outside the open range 0 to 1 is ignored and the
                        ' full-speed curve is drawn instead.
                        If (GlobalDeclarations.JctObj(JctNum).JPump.MinPumpSpeed > 0 And GlobalDeclarations.JctObj(JctNum).JPump.MinPumpSpeed < 1) Then
                            SpeedFraction = GlobalDeclarations.JctObj(JctNum).JPump.MinPumpSpeed
                        Else
                            SpeedFraction = 1
                        End If
                        AORPORSpeed = Graph.AORPORProcessor.PumpSpeedEnum.MinSpeed
                        NotGreaterThanRunoutCorrected = GlobalDeclarations.JctObj(JctNum).JPump.PumpConfig(GlobalDeclarations.JctObj(JctNum).JPump.CurrentConfig).RunoutFlow / flowconv * SpeedFraction
                    Case Else
                        UnaffectedByMaxFlag = False
                        SpeedFraction = GetPumpSpeedLocal(JctNum, UnaffectedByMaxFlag)
                        AORPORSpeed = Graph.AORPORProcessor.PumpSpeedEnum.None
                        ' In this case the runout cap scales by the pump's Speed property whenever
                        ' that is not 1, even though the curve itself is computed at
                        ' SpeedFraction.
                        If GlobalDeclarations.JctObj(JctNum).JPump.Speed <> 1 Then
                            NotGreaterThanRunoutCorrected = GlobalDeclarations.JctObj(JctNum).JPump.PumpConfig(GlobalDeclarations.JctObj(JctNum).JPump.CurrentConfig).RunoutFlow / flowconv * GlobalDeclarations.JctObj(JctNum).JPump.Speed
                        Else
                            NotGreaterThanRunoutCorrected = GlobalDeclarations.JctObj(JctNum).JPump.PumpConfig(GlobalDeclarations.JctObj(JctNum).JPump.CurrentConfig).RunoutFlow / flowconv * SpeedFraction
                        End If

                End Select
                NotGreaterThanRunout = False
                AvgPressureAtMax = 0
                ' Writes the chosen fraction onto the shared pump object. It stays set to the last
                ' cycle's value after this function returns.
                GlobalDeclarations.JctObj(JctNum).JPump.SpeedSolver = SpeedFraction

                ' The processor is told about the pump and speed before any of its points are
                ' processed. A second registration with the corrected flag is added when corrected
                ' data is also plotted.
                If PlotCurveAtMin Or PlotCurveAtMax Then
                    Instruction.AORPORProc.AddPump(JctNum, AORPORSpeed, False, Instruction.FlowUnits, Instruction.FlowType, SpeedFraction)
                End If

                If CurvesToPlot(PumpSpeedCycle).Contains(AFTGraphInstruction_PumpvSystem.PlotType.Corrected) And (PlotCurveAtMin Or PlotCurveAtMax) Then
                    Instruction.AORPORProc.AddPump(JctNum, AORPORSpeed, True, Instruction.FlowUnits, Instruction.FlowType, SpeedFraction)
                End If

                If PlotCompressorCurve Then
                    Instruction.CurveExplanation.Append(vbCr & vbCr & "PLOTTING " & PumpTypeText.ToUpper & " CURVE" & vbCr)
                End If

                ' generate curve 
                For i As Integer = 1 To Instruction.NumberOfPointsPerCurve
                    Dim PumpStationPipinghDPForPump As Single
                    Dim CorrectedPressure As Single
                    Dim HotPressure As Single
                    Dim HotFlow As Single
                    Dim HotFlowCorrected As Single
                    Dim HotPressureCorrected As Single
                    Dim HotStationPressure As Single
                    Dim HotStationPressureCorrected As Single

                    ' Points sit at MinFlow plus whole increments, so point 1 is exactly MinFlow.
                    Flow = ((i - 1) * FlowIncrement) + MinFlow

                    ' Only the first grid point at or beyond the cap is moved onto the cap,
                    ' because the flag blocks any later clamp. This puts the runout point itself
                    ' on the curve.
                    If Flow >= NotGreaterThanRunoutCorrected And NotGreaterThanRunoutCorrected > 0 And NotGreaterThanRunout = False Then
                        Flow = NotGreaterThanRunoutCorrected
                        NotGreaterThanRunout = True
                    End If
                    Dim Compressibility As Single = DensityForCompressor.GetInterpolatedValue(Flow, 1)

                    ' CompressorDP is given mass flow and the interpolated compressibility, and
                    ' its result is converted to graph pressure units.
                    Pressure = CompressorDP(JctNum, Flow * FlowConversion, True, SpeedFraction, True, False, Compressibility) * PressureConversion

                    ' A negative pressure is not plotted. The point repeats the last valid flow
                    ' and pressure, which flattens the curve's tail.
                    If Pressure < 0 Then
                        Pressure = LastValidPressure
                        Flow = SuppressAboveMaxFlow

                    Else
                        LastValidPressure = Pressure
                        SuppressAboveMaxFlow = Flow

                    End If

                    Line = "Graphed Data Point #" & i & " " & PumpTypeText & " Flow = " & FormattedNumber(Flow, Flow, Flow) & " " & Instruction.FlowUnits

                    Line = Line & ", " & PumpTypeText & " Pressure/Head = " & FormattedNumber(Pressure, Pressure, Pressure) & " " & Instruction.PressureUnits

                    Instruction.CurveExplanation.Append(vbCr & Line)

                    If CurvesToPlot(PumpSpeedCycle).Contains(AFTGraphInstruction_PumpvSystem.PlotType.Corrected) Then
                        Try
                            ' If interpolation fails, the loss keeps its value from the previous
                            ' point (0 on the very first), because the variable is not reset.
                            PumpStationPipinghDPForPump = Instruction.PumpStationInfo(PumpNum).PumpStationPipingdP.GetInterpolatedValue(Flow * FlowConversion, 1)
                        Catch ex As Exception
                            Debug.Print("single " & PumpTypeText & " error")
                        End Try
                        ' The station piping loss is in base units, so it is converted before
                        ' being subtracted from the already converted pump pressure.
                        CorrectedPressure = Pressure - (PumpStationPipinghDPForPump * PressureConversion)

                        Line = "  " & PumpTypeText & " Station Piping Loss = " & FormattedNumber(PumpStationPipinghDPForPump, PumpStationPipinghDPForPump, PumpStationPipinghDPForPump) & " psid (" & FormattedNumber(PumpStationPipinghDPForPump * PressureConversion, PumpStationPipinghDPForPump * PressureConversion, PumpStationPipinghDPForPump * PressureConversion) & " " & Instruction.PressureUnits
                        Line = Line & ") @ " & FormattedNumber(Flow * FlowConversion, Flow * FlowConversion, Flow * FlowConversion) & " lbm/s (" & FormattedNumber(Flow, Flow, Flow) & " " & Instruction.FlowUnits
                        Line = Line & ")"
                        Instruction.CurveExplanation.Append(vbCr & Line)

                        Line = "  Corrected Data Point #" & i & " " & PumpTypeText & " Flow = " & FormattedNumber(Flow, Flow, Flow) & " " & Instruction.FlowUnits

                        Line = Line & ", " & PumpTypeText & " Pressure/Head = " & FormattedNumber(CorrectedPressure, CorrectedPressure, CorrectedPressure) & " " & Instruction.PressureUnits

                        Instruction.CurveExplanation.Append(vbCr & Line)
                    End If

                    Instruction.CurveExplanation.AppendLine()

                    AvgPressureAtMax = CommonNumbers.Maximum(Pressure, AvgPressureAtMax)

                    ' Points within runout, or with no usable runout, are taken as computed. Past
                    ' runout, the last in-range values are reused, so every later point repeats
                    ' the clamped runout point. This relies on the Hot values persisting across
                    ' iterations.
                    If (Flow <= NotGreaterThanRunoutCorrected Or NotGreaterThanRunoutCorrected <= 0 Or Single.IsNaN(NotGreaterThanRunoutCorrected)) Then
                        HotPressure = Pressure
                        HotFlow = Flow
                        HotFlowCorrected = Flow
                        HotPressureCorrected = Pressure
                        HotStationPressure = CorrectedPressure
                        HotStationPressureCorrected = CorrectedPressure
                    Else
                        HotPressure = HotPressureCorrected
                        HotFlow = HotFlowCorrected
                        HotStationPressure = HotStationPressureCorrected
                    End If

                    FlowList.Add(HotFlow)
                    PressureList.Add(HotPressure)
                    ' The lists grow by one point per pass, and the processor receives the whole
                    ' list each time rather than only the new point.
                    Instruction.AORPORProc.ProcessPoints(JctNum, FlowList, PressureList, AORPORSpeed, False)

                    If CurvesToPlot(PumpSpeedCycle).Contains(AFTGraphInstruction_PumpvSystem.PlotType.Corrected) Then
                        FlowListForCorrectedData.Add(HotFlow)
                        PressureListForCorrectedData.Add(HotStationPressure)
                        Instruction.AORPORProc.ProcessPoints(JctNum, FlowListForCorrectedData, PressureListForCorrectedData, AORPORSpeed, True)
                    End If
                Next i

                ' Finalization is called only for the uncorrected data. The corrected data is
                ' processed point by point but is not finalized here.
                Instruction.AORPORProc.FinalizePoints(JctNum, AORPORSpeed, False)

                ' The label follows the plot type. A non-100% speed is shown as a percentage, for
                ' example 0.85 gives "@ 85%".
                Select Case CurvePlotType
                    Case AFTGraphInstruction_PumpvSystem.PlotType.CurveAt100
                        Line = PumpTypeText & " Curve " & AddParen("J" & GlobalDeclarations.JctObj(JctNum).Number.ToString & " @ 100%")
                    Case AFTGraphInstruction_PumpvSystem.PlotType.CurveAtMin
                        Line = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, PumpTypeText & " Curve") & " " & AddParen("J" & GlobalDeclarations.JctObj(JctNum).Number.ToString & " Min @ " & GlobalDeclarations.JctObj(JctNum).JPump.MinPumpSpeed * 100 & "%")
                    Case Else
                        If Not SpeedFraction = 1 Then
                            Line = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, PumpTypeText & " Curve") & " " & AddParen("J" & GlobalDeclarations.JctObj(JctNum).Number.ToString & " @ " & SpeedFraction * 100 & "%")
                        Else
                            Line = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGRAPH_INFO, PumpTypeText & " Curve") & " " & AddParen("J" & GlobalDeclarations.JctObj(JctNum).Number.ToString)
                        End If
                End Select

                ' The series takes the same list objects that were passed to ProcessPoints.
                Series = New AFTSeries(Line, _
                  FlowList, _
                  PressureList, _
                  Nothing, _
                  Instruction.GraphType, _
                  GraphDetachments.PumpStation)

                BuildPvSSeries_SinglePump_PumpCurve.Add(Series)

                ' The corrected label is chosen from AORPORSpeed, which maps one-to-one onto the
                ' plot-type cases above.
                If CurvesToPlot(PumpSpeedCycle).Contains(AFTGraphInstruction_PumpvSystem.PlotType.Corrected) Then
                    Select Case AORPORSpeed
                        Case Graph.AORPORProcessor.PumpSpeedEnum.FullSpeed
                            Line = PumpTypeText & " Curve Corrected " & AddParen("J" & GlobalDeclarations.JctObj(JctNum).Number.ToString & " @ 100%")
                        Case Graph.AORPORProcessor.PumpSpeedEnum.MinSpeed
                            Line = PumpTypeText & " Curve Corrected " & AddParen("J" & GlobalDeclarations.JctObj(JctNum).Number.ToString & " Min @ " & GlobalDeclarations.JctObj(JctNum).JPump.MinPumpSpeed * 100 & "%")
                        Case Else
                            If Not SpeedFraction = 1 Then
                                Line = PumpTypeText & " Curve Corrected " & AddParen("J" & GlobalDeclarations.JctObj(JctNum).Number.ToString & " @ " & SpeedFraction * 100 & "%")
                            Else
                                Line = PumpTypeText & " Curve Corrected " & AddParen("J" & GlobalDeclarations.JctObj(JctNum).Number.ToString)
                            End If
                    End Select


                    Dim SeriesCorrected As AFTSeries = New AFTSeries(Line, _
                      FlowListForCorrectedData, _
                      PressureListForCorrectedData, _
                      Nothing, _
                      Instruction.GraphType, _
                      GraphDetachments.PumpStation)
                    BuildPvSSeries_SinglePump_PumpCurve.Add(SeriesCorrected)
                End If
            Next 'Pump Speed
        End If

        ' Reversing puts the last speed cycle first and, within each cycle, places the corrected
        ' series ahead of its uncorrected one.
        BuildPvSSeries_SinglePump_PumpCurve.Reverse()

    End Function


    ''' <summary>
    ''' Prepares the speed, flow grid and unit factors for an efficiency curve using the same
    ''' density source as the pump curve. The list it returns gets no series added here.
    ''' </summary>
    Public Function BuildPvSSeries_SinglePump_PumpEfficiencyCurve(ByVal Instruction As AFTGraphInstruction_PumpvSystem, ByVal PumpTag As Integer) As List(Of AFTSeries)
        BuildPvSSeries_SinglePump_PumpEfficiencyCurve = New List(Of AFTSeries)
        Dim JctNum As Integer

        JctNum = JctIndexFromTag(PumpTag)

        Dim NumberOfPoints As Integer = Instruction.NumberOfPointsPerCurve

        Dim rhostatic As Single = SOLVMOD2.DensityStaticInPipe(JctObj(JctNum).PipeIndex(1), 2)

        ' find pump speed
        Dim UnAffectedByMaxFlag As Boolean = False
        ' The flag is passed in cleared and may be set by GetPumpSpeedLocal; its value is not read
        ' afterwards here.
        Dim PumpSpeedDecimal As Single = GetPumpSpeedLocal(JctNum, UnAffectedByMaxFlag)
        Dim MinFlow As Single = Instruction.FlowRange.Item2
        Dim MaxFlow As Single = Instruction.FlowRange.Item3
        ' Unlike the pump curve, this divides by N-1, so 0 to 100 with 11 points gives an
        ' increment of 10. A single point would divide by zero.
        Dim FlowIncrement As Single = (MaxFlow - MinFlow) / (NumberOfPoints - 1)

        If MinFlow = 0 And Not GlobalDeclarations.EnableMisaVoFeatures Then
            MinFlow = FlowIncrement
        End If

        Dim FlowConversion As Single
        Select Case Instruction.FlowType
            Case GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW
                ' Same conversion to mass flow as the pump curve: volumetric units times the
                ' static density.
                FlowConversion = Convert_To_CFS(Instruction.FlowUnits) * rhostatic
            Case GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW
                FlowConversion = Convert_To_lbm_s(Instruction.FlowUnits)
            Case Else
        End Select

        Dim PressureConversion As Single
        PressureConversion = ConvertPressure(1, "", Instruction.PressureUnits)

    End Function

End Module
