' Builds a pump-versus-system graph's system curve by temporarily switching one pump to fixed
' volumetric flow, stepping that flow across the instruction's range, solving the network at each
' step and reading the pump's head rise as the system head at that flow. The sweep changes shared
' global junction state (JctObj, JctConstant, the control valves named in the instruction). That
' state is saved in restoration points first and copied back afterwards, and then the solver
' reruns in display-only mode so the displayed output matches the restored model. When
' EnableBrownGarnerelFeatures is on and corrected or correction curves are requested, each point
' also fills the pump station arrays with station and piping head differences. From these it
' builds a corrected system curve and a correction curve. Instruction.CurveExplanation collects a
' text narrative of the operating point and of every solved point.
Partial Module AFTGraphFunctions

#Region "Compressor/Pump Graphs"

    ''' <summary>
    ''' Returns at most three series: either the plain system curve or the corrected one, plus an
    ''' optional correction curve. Any exception raised inside the sweep, including a user cancel,
    ''' is caught without action, so the Finally block still returns the points gathered so far.
    ''' </summary>
    Function BuildPvSSeries_SinglePump_SystemCurve(ByVal Instruction As AFTGraphInstruction_PumpvSystem, _
                                                   PumpTag As Integer) As List(Of AFTSeries)

        ' Set on cancel and checked right after each RunSolver call to leave the sweep early.
        Dim JumpOutOfSolver As Boolean
        ' Holds a unit factor, not a flow. For volumetric units it is the units-to-cfs factor
        ' times density, and for mass units the units-to-lbm/s factor. Multiplying a flow point by
        ' it gives the mass flow used for CompressorDP and the piping table.
        Dim TotalMassFlow As Single
        Dim SeriesList As New List(Of AFTSeries)
        Dim PumpJctIndex As Integer = JctIndexFromTag(PumpTag)
        ' Kept separately because NumPointsToGraph may grow past it, while only the first
        ' OriginalNumberOfPoints solved points go into the plotted system curve.
        Dim OriginalNumberOfPoints As Integer = Instruction.NumberOfPointsPerCurve
        ' Snapshots are taken before anything is changed; they are copied back after the Try
        ' block.
        Dim Kept_PumpInfo As JunctionCommon = Instruction.CreatePumpRestorationPoint(PumpJctIndex)
        Dim Kept_CtrlVlvInfo As Dictionary(Of Integer, JunctionCommon) = Instruction.CreateControlValveRestorationPoints()
        Dim ShowCorrected As Boolean
        Dim ShowCorrection As Boolean
        Dim SpecGravWithPumpOn As Single
        Dim SpecificGravity As Single
        Dim StartingSpeed As Single
        Dim Vmax As Single
        Dim PumpInfo As GraphData_Form.JctInfo
        Dim PumpStationInfo As PumpStationClass
        Dim UserInputFlowStep As Single
        Dim InMetric As Boolean
        Dim I As Integer
        Dim ctrlVlvIgnoreFlagKey As Integer
        Dim ctrlVlvIgnoreJctIndex As Integer
        Dim ctrlVlvIgnoreFlag As Boolean
        ' Holds the first flow of the sweep (Item2 of the instruction's range), not a width; Vmax
        ' is Item3.
        Dim FlowRange As Single
        Dim PumpdH As Boolean
        Dim MaxHead As Single
        Dim SystemSeries As AFTSeries
        Dim CorrectedSeries As AFTSeries
        Dim CorrectionSeries As AFTSeries

        Try
            Dim PumpCurveSeiresSet As AFTGraphInstruction_PumpvSystem.PumpSystemCurveSeriesSet = Instruction.PumpCurveSetByTag(PumpTag)
            Instruction.CurveExplanation.Append(vbCr & PumpTypeText & " curve for " & PumpTypeText & ":" & GlobalDeclarations.JctObj(PumpJctIndex).NumberAndName(True, 1, True))

            Instruction.CurveExplanation.Append(vbCr & "Curves shown as:" & vbCr & vbTab & PressureParameterText(Instruction.PressureType) & " in " & Instruction.PressureUnits & " vs." & vbCr & vbTab & _
                FlowParameterText(Instruction.FlowType) & " in " & Instruction.FlowUnits)

            PumpInfo = Instruction.GetPumpData(PumpTag)

            PumpStationInfo = Instruction.GetPumpStationData(PumpTag)

            ' Must be read here, before the pump type is overwritten with fixed volumetric flow
            ' further down; it gates the compressor adjustment inside the loop.
            InMetric = (GlobalDeclarations.JctObj(PumpJctIndex).JPump.PumpType <= 0)

            ' Read before the sweep so CompressorDP is evaluated at the pump's original speed; it
            ' also labels the correction series.
            StartingSpeed = GetPumpSpeedLocal(PumpJctIndex)
            SpecGravWithPumpOn = DensityStaticInPipe(GlobalDeclarations.JctObj(PumpJctIndex).PipeIndex(1), 2)
            ' Emptied so DensityForCompressor ends up with exactly one density per solved point of
            ' this sweep.
            DensityForCompressor.ClearAllXYData()

            FlowRange = Instruction.FlowRange.Item2
            Vmax = Instruction.FlowRange.Item3
            ' Example: start 10, Vmax 110, 20 points gives a step of 5 and flows 10, 15, …, 105,
            ' so Vmax itself is not reached.
            UserInputFlowStep = (Vmax - FlowRange) / OriginalNumberOfPoints

            ' The step is already fixed above, so replacing a zero start only shifts the sweep.
            ' With the feature flag on, Vmax 100 gives a start of 0.01; otherwise the start
            ' becomes one step. Either way no point is solved at exactly zero flow.
            If FlowRange = 0 Then
                FlowRange = If(EnableBrownGarnerelFeatures, Vmax * 0.0001, UserInputFlowStep)
            End If

            'Need to see if curves are wanted.
            Dim PumpDHStore As Single
            Dim ReversedPump As Boolean

            ReversedPump = False
            PumpdH = False
            If EnableBrownGarnerelFeatures Then
                ShowCorrected = PumpCurveSeiresSet.ShowCorrected
                ShowCorrection = PumpCurveSeiresSet.ShowCorrection
                PumpdH = (ShowCorrected Or ShowCorrection)
                ' End-of-curve flow of the pump. It caps the correction points and clamps the
                ' compressor flow. Without the feature flag it stays 0, which disables the clamp
                ' in the compressor branch.
                PumpDHStore = PumpInfo.FlowEndOfCurve
            End If

            Select Case Instruction.FlowType
                Case FlowTypeEnum.TYPE_VOLFLOW : TotalMassFlow = Convert_To_CFS(Instruction.FlowUnits) * SpecGravWithPumpOn
                Case FlowTypeEnum.TYPE_MASSFLOW : TotalMassFlow = Convert_To_lbm_s(Instruction.FlowUnits)
            End Select

            Dim PressureUnitsFactor As Single = ConvertPressure(1, "", Instruction.PressureUnits)
            ' VB array bounds are inclusive, so this gives MaxJctIndex + 1 slots, one per junction
            ' index.
            Dim OutputArray() As Double = New Double(MaxJctIndex) {}
            Select Case Instruction.FlowType
                Case FlowTypeEnum.TYPE_VOLFLOW : GetJctOutputVars(OutputArray, JctOutput.Flow, Instruction.FlowUnits, 0, True, , , 3)
                Case FlowTypeEnum.TYPE_MASSFLOW : GetJctOutputVars(OutputArray, JctOutput.Flow_M, Instruction.FlowUnits, 0, True, , , 3)
            End Select
            ' Operating point flow is read from the current solution, before the pump is switched
            ' to fixed flow.
            Dim UserSpecifiedFlowRate As Double = OutputArray(PumpJctIndex)

            Select Case Instruction.PressureType
                Case PressureTypeEnum.TYPE_HGL : GetJctOutputVars(OutputArray, JctOutput.Gradeline, Instruction.PressureUnits, 0, True, , , 3)
                Case PressureTypeEnum.TYPE_PRESSURE : GetJctOutputVars(OutputArray, JctOutput.Pressure, Instruction.PressureUnits, 0, True, , , 3)
            End Select

            Const PumpOutputIsNegativeOfPump = -1
            ' The junction output at the pump is the negative of its rise, so multiplying by -1
            ' gives a positive head rise.
            Dim UserSpecifiedPumpdH As Double = PumpOutputIsNegativeOfPump * OutputArray(PumpJctIndex)

            Dim OpPointString As String = PumpTypeText & " operating point:" & vbTab & CommonNumbers.FormattedNumber(UserSpecifiedFlowRate, UserSpecifiedFlowRate, UserSpecifiedFlowRate) & _
                " " & Instruction.FlowUnits & vbTab & CommonNumbers.FormattedNumber(UserSpecifiedPumpdH, UserSpecifiedPumpdH, UserSpecifiedPumpdH) & _
                " " & Instruction.PressureUnits
            Instruction.CurveExplanation.Append(vbCr & OpPointString & vbCr)

            ' 1. Pump is set to fixed flow at volumetric flow that is run at the moment.
            '    Save Q and dH.
            Dim junctionPumpOperatingPointDemand As Single() = New Single(4) {}
            ' Demands are saved because the compressor branch copies them back into JctConstant
            ' before each CompressorDP call; i here is the same variable as I, since VB names are
            ' case-insensitive.
            For i = 0 To 4
                junctionPumpOperatingPointDemand(i) = JctConstant(PumpJctIndex, i) ' Store demands at junction
            Next
            ' Changes the global pump itself; each loop pass only sets DesignFlowHead, and the
            ' full pump state is restored from Kept_PumpInfo at the end.
            With JctObj(PumpJctIndex).JPump
                .PumpType = PumpTypeEnum.PumpTypeVolFlow
                .DesignFlowHeadUnits = Instruction.FlowUnits
            End With

            Instruction.CurveExplanation.AppendLine()
            Instruction.CurveExplanation.AppendLine(vbCr & "PLOTTING SYSTEM CURVE")
            Instruction.CurveExplanation.Append(vbCr & "Note that the " & PumpTypeText & " is set to Fixed Flow at the flow rate reported below.")
            Instruction.CurveExplanation.Append(vbCr & "The resulting Head Rise across the " & PumpTypeText & " at the Fixed Flow is also reported below.")
            Instruction.CurveExplanation.AppendLine(vbCr & "The Head Rise across the " & PumpTypeText & " equals the system curve Head Loss at that flowrate.")

            ' Every valve changed here must have an entry in Kept_CtrlVlvInfo, because the same
            ' keys drive the restore loop after the Try block.
            For Each ctrlVlvIgnoreFlagKey In Instruction.IgnoreControlValveByTag.Keys
                ctrlVlvIgnoreJctIndex = JctIndexFromTag(ctrlVlvIgnoreFlagKey)
                ctrlVlvIgnoreFlag = Instruction.IgnoreControlValveByTag.Item(ctrlVlvIgnoreFlagKey)
                If ctrlVlvIgnoreFlag Then
                    ' An ignored valve is forced fully open with the no-flow meter condition, so
                    ' it does not regulate during the sweep.
                    GlobalDeclarations.JctObj(ctrlVlvIgnoreJctIndex).JControlValve.ClosedType = ControlValveEnum.CV_FULLY_OPEN
                    GlobalDeclarations.JctObj(ctrlVlvIgnoreJctIndex).SpecialCondition = SpecialJunctionEnum.METER_CV_no_flow
                    Instruction.CurveExplanation.Append(vbCr & "Control valve " & _
                           GlobalDeclarations.JctObj(ctrlVlvIgnoreJctIndex).NumberAndName(True, 1, True) & " treated as not controlling and in Full Open state.")
                Else
                    ' A controlling valve is set never-fail and normal, so it may add pressure as
                    ' the narrative says.
                    GlobalDeclarations.JctObj(ctrlVlvIgnoreJctIndex).JControlValve.ClosedType = ControlValveEnum.CV_NEVER_FAIL
                    GlobalDeclarations.JctObj(ctrlVlvIgnoreJctIndex).SpecialCondition = SpecialJunctionEnum.NORMAL_JUNCTION
                    Instruction.CurveExplanation.Append(vbCr & "Control valve " & _
                        GlobalDeclarations.JctObj(ctrlVlvIgnoreJctIndex).NumberAndName(True, 1, True) & " treated as controlling and in Never Fail state (will add pressure if necessary).")
                End If
            Next

            Dim VFlowStep As Single
            Dim NumPointsToGraph As Integer
            Dim FlowPointsAfterEndofCurveFlow As Integer
            Dim dEGL As Double
            NumPointsToGraph = OriginalNumberOfPoints
            If EnableBrownGarnerelFeatures And PumpdH Then
                ' Extends the sweep to reach the station's end-of-curve flow. Example: end flow
                ' 150, 2 parallel pumps, start 10, step 5 gives (300 − 10) / 5 + 1 = 59 points;
                ' since 59 > 20, 59 are solved. CInt rounds to the nearest integer.
                FlowPointsAfterEndofCurveFlow = CInt((PumpDHStore * GlobalDeclarations.JctObj(PumpJctIndex).JPump.NumberParallelPumps - FlowRange) / UserInputFlowStep + 1)
                If FlowPointsAfterEndofCurveFlow > NumPointsToGraph Then
                    NumPointsToGraph = FlowPointsAfterEndofCurveFlow
                End If
            End If
            If EnableBrownGarnerelFeatures And PumpdH Then
                ' The loop at the With PumpStationInfo block writes into this pump's station, so
                ' its arrays must be among those sized here, or the indexed writes fail.
                For Each StationInfo As PumpStationClass In Instruction.PumpStationInfo
                    With StationInfo
                        ' Upper bound NumPointsToGraph + 1 gives indices 0 to N + 1. The loop
                        ' writes only 1 to N, so slots 0 and N + 1 stay zero.
                        .NumFlowPoints = NumPointsToGraph + 1

                        'To keep zero at the end of the array
                        ReDim .FlowPoint(NumPointsToGraph + 1), .PipingdH(NumPointsToGraph + 1), .dEGL(NumPointsToGraph + 1), .PumpdH(NumPointsToGraph + 1), .SystemdH(NumPointsToGraph + 1)
                        .PumpStationPipingdP = New RawDataSet
                        ' Seeds the piping table with a zero-flow, zero-head point so later
                        ' interpolation has a lower anchor.
                        .PumpStationPipingdP.AddXYData(0, 0, 1)
                    End With
                Next
            End If

            Dim PumpText As String = "Please wait. Generating " & PumpTypeText & " curve vs. system curve. " & vbCr
            Graph.FormGraphCancel.DisplayStatus(PumpText, True)

            'System curve stored as first series.
            SystemSeries = New AFTSeries
            If EnableBrownGarnerelFeatures Then
                If ShowCorrected Then CorrectedSeries = New AFTSeries
                If ShowCorrection Then CorrectionSeries = New AFTSeries
            End If
            ' Each pass solves the network once; points beyond OriginalNumberOfPoints feed only
            ' the station table.
            For ComputeLoop As Integer = 1 To NumPointsToGraph
                ' Example: start 10, step 5, third pass gives (3 − 1) × 5 + 10 = 20.
                VFlowStep = (ComputeLoop - 1) * UserInputFlowStep + FlowRange
                ' The total flow is split evenly among parallel pumps (60 total with 3 pumps gives
                ' 20 each); it is multiplied back when the flow is reported.
                GlobalDeclarations.JctObj(PumpJctIndex).JPump.DesignFlowHead = VFlowStep / GlobalDeclarations.JctObj(PumpJctIndex).JPump.NumberParallelPumps
                Dim DisplayProgress As String = " " & PumpTypeText & " vs. " & "System Curve" & ", Plot Point # = " & CommonStrings.ToSTR(ComputeLoop) & ", Flow = " & CommonStrings.ToSTR(VFlowStep) & " " & Instruction.FlowUnits
                Graph.FormGraphCancel.DisplayStatus(PumpText & _
                    " Point " & CommonStrings.ToSTR(ComputeLoop) & _
                    " of " & CommonStrings.ToSTR(NumPointsToGraph) & ", Flow = " & _
                    CommonStrings.ToSTR(VFlowStep) & " " & Instruction.FlowUnits, _
                    True)

                ' Lets the cancel button's click be processed between solves, unless graph
                ' annotations are being generated.
                If Not Graphics.AnyGraphAnnotationsGenerating() Then Application.DoEvents()

                If Graph.FormGraphCancel.DisplayStatusCancel Then
                    JumpOutOfSolver = True
                    ' The empty Catch absorbs this, so the Finally block still builds series from
                    ' the points already computed.
                    Throw New Exception("Graph cancelled.")
                End If

                RunSolver(SolveMod.runsolverEnum.runsolverGraph, JumpOutOfSolver, DisplayProgress)
                If JumpOutOfSolver Then Exit For

                If Not JumpOutOfSolver Then
                    ReDim OutputArray(MaxJctIndex)
                    Select Case Instruction.PressureType
                        Case PressureTypeEnum.TYPE_HGL : GetJctOutputVars(OutputArray, JctOutput.Gradeline, Instruction.PressureUnits, PumpJctIndex, True, , , 3)
                        Case PressureTypeEnum.TYPE_PRESSURE : GetJctOutputVars(OutputArray, JctOutput.Pressure, Instruction.PressureUnits, PumpJctIndex, True, , , 3)
                    End Select
                    ' With flow fixed, the rise the solver needs across the pump is the system
                    ' head at this flow.
                    Dim UserSpecifiedPumpHead As Single = PumpOutputIsNegativeOfPump * OutputArray(PumpJctIndex) ' Uses same index as Pump because Pump was set to Fixed Flow

                    UserSpecifiedFlowRate = JctObj(PumpJctIndex).JPump.DesignFlowHead * JctObj(PumpJctIndex).JPump.NumberParallelPumps
                    UserSpecifiedPumpdH = UserSpecifiedPumpHead
                    Dim DataPointString As String = "Graphed Data Point #" & ComputeLoop & ": Flow = " & _
                        CommonNumbers.FormattedNumber(UserSpecifiedFlowRate, UserSpecifiedFlowRate, UserSpecifiedFlowRate) & " " & Instruction.FlowUnits
                    DataPointString &= ", Pressure/Head = " & CommonNumbers.FormattedNumber(UserSpecifiedPumpdH, UserSpecifiedPumpdH, UserSpecifiedPumpdH) & _
                        " " & Instruction.PressureUnits
                    Instruction.CurveExplanation.Append(vbCr & DataPointString)

                    'Need current density based on pipe value instead of stored value
                    SpecGravWithPumpOn =
                            DensityStaticInPipe(GlobalDeclarations.JctObj(PumpJctIndex).PipeIndex(1), 2)

                    ' Records density against the swept flow for later compressor use.
                    DensityForCompressor.AddXYData(VFlowStep, SpecGravWithPumpOn)

                    If EnableBrownGarnerelFeatures And PumpdH Then
                        ' Gradelines are read in internal units ("" and False) so the station
                        ' differences below are in the solver's head units.
                        GetJctOutputVars(OutputArray, JctOutput.Gradeline, "", 0, False, , , 3)
                        With PumpStationInfo
                            .FlowPoint(ComputeLoop) = JctObj(PumpJctIndex).JPump.DesignFlowHead * JctObj(PumpJctIndex).JPump.NumberParallelPumps
                            .SystemdH(ComputeLoop) = PumpOutputIsNegativeOfPump * OutputArray(PumpJctIndex)
                            ' When the station inlet is the pump itself, its outlet grade is used;
                            ' otherwise the inlet junction's entering grade.
                            If .InletJctIndex = PumpJctIndex Then
                                GetJctOutputVars(OutputArray, JctOutput.GradeOut, "", .InletJctIndex, False, , , 3)
                            Else
                                GetJctOutputVars(OutputArray, JctOutput.GradeIn, "", .InletJctIndex, False, , , 3)
                            End If

                            Dim InletJctPressure As Double = OutputArray(.InletJctIndex)
                            GetJctOutputVars(OutputArray, JctOutput.GradeOut, "", .OutletJctIndex, False, , , 3)

                            .dEGL(ComputeLoop) = CSng(OutputArray(.OutletJctIndex) - InletJctPressure)
                            ' Example: system dH 120, inlet grade 40, outlet grade 150 gives dEGL
                            ' 110 and piping dH 120 − 110 = 10.
                            .PipingdH(ComputeLoop) = .SystemdH(ComputeLoop) - .dEGL(ComputeLoop)
                            ' A station made of the pump alone has no separate piping, so its
                            ' whole system dH counts as dEGL and the piping loss is zero.
                            If .InletJctIndex = .OutletJctIndex And .InletJctIndex = PumpJctIndex Then
                                .dEGL(ComputeLoop) = .SystemdH(ComputeLoop)
                                .PipingdH(ComputeLoop) = 0
                            End If

                            ' Becomes the Y value of the corrected curve for this point.
                            dEGL = .dEGL(ComputeLoop) * SpecificGravity

                            ' The table is keyed by mass flow so it can be interpolated at the
                            ' end-of-curve flow converted the same way.
                            .PumpStationPipingdP.AddXYData(.FlowPoint(ComputeLoop) * TotalMassFlow, _
                                                                                 .PipingdH(ComputeLoop))

                            'Set the corrected values at corrected flow points for data table.
                            If (.FlowPoint(ComputeLoop) <= UserInputFlowStep * (OriginalNumberOfPoints - 1) + 0.01) And .FlowPoint(ComputeLoop) <= PumpDHStore Then
                                If ShowCorrection Then
                                    CorrectionSeries.XData.Add(.FlowPoint(ComputeLoop))
                                    CorrectionSeries.YData.Add(.PipingdH(ComputeLoop) * SpecificGravity)
                                End If
                                ' A point landing exactly on the end-of-curve flow already closes
                                ' the correction curve, so the interpolated closing point below is
                                ' skipped.
                                If VFlowStep = PumpDHStore Then ReversedPump = True
                            Else
                                If Not ReversedPump Then
                                    ' On the first point past the limits, the piping table is
                                    ' interpolated at the end-of-curve flow to add one closing
                                    ' correction point; ReversedPump keeps it from being added
                                    ' again.
                                    UserSpecifiedPumpdH = .PumpStationPipingdP.GetInterpolatedValue(PumpDHStore * TotalMassFlow) * SpecificGravity
                                    If ShowCorrection Then
                                        CorrectionSeries.XData.Add(PumpDHStore)
                                        CorrectionSeries.YData.Add(UserSpecifiedPumpdH)
                                    End If
                                    ReversedPump = True
                                End If
                            End If

                            ' The units text says feet whatever the instruction's pressure units
                            ' are.
                            Instruction.CurveExplanation.Append(vbCr & "  " & PumpTypeText & " piping dH = " & _
                                    CommonNumbers.FormattedNumber(.PipingdH(ComputeLoop), .PipingdH(ComputeLoop), .PipingdH(ComputeLoop)) & " feet" & _
                                    ", System piping dH = " & CommonNumbers.FormattedNumber(.dEGL(ComputeLoop), .dEGL(ComputeLoop), .dEGL(ComputeLoop)) & " feet")
                            If PumpdH Then
                                Instruction.CurveExplanation.Append(vbCr & "  " & "Corrected Data Point #" & ComputeLoop & " System Pressure/Head = " & _
                                        CommonNumbers.FormattedNumber(dEGL, dEGL, dEGL) & " " & Instruction.PressureUnits)
                                Instruction.CurveExplanation.Append(vbCr & "  (" & PumpTypeText & " correction Pressure/Head = " & _
                                        CommonNumbers.FormattedNumber(.PipingdH(ComputeLoop), .PipingdH(ComputeLoop), .PipingdH(ComputeLoop)) & " " & Instruction.PressureUnits & _
                                        " at flow = " & _
                                        CommonNumbers.FormattedNumber(.FlowPoint(ComputeLoop), .FlowPoint(ComputeLoop), .FlowPoint(ComputeLoop)) & _
                                        " " & Instruction.FlowUnits & ")")
                            End If
                        End With 'pump station data
                    End If
                    Instruction.CurveExplanation.AppendLine()

                    ' Extended points beyond the original count are solved but not plotted on the
                    ' system or corrected curve.
                    If ComputeLoop <= OriginalNumberOfPoints Then
                        SystemSeries.XData.Add(VFlowStep)
                        SystemSeries.YData.Add(UserSpecifiedPumpHead)
                        If ShowCorrected Then
                            CorrectedSeries.XData.Add(VFlowStep)
                            CorrectedSeries.YData.Add(dEGL)
                        End If
                    End If

                    ' Compressor Pressure adjustments based on flow rate
                    If InMetric And GlobalDeclarations.JctObj(PumpJctIndex).JPump.CompressorBaseDensity > 0 Then
                        ' Clamps only the flow passed to CompressorDP below, and only once; the
                        ' next pass recomputes VFlowStep from the loop counter.
                        If VFlowStep >= PumpDHStore And PumpDHStore > 0 And Not ReversedPump Then
                            VFlowStep = PumpDHStore
                            ReversedPump = True
                        End If

                        ' CompressorDP runs with the junction demands saved before the sweep, not
                        ' with those left by the fixed-flow solve.
                        For I = 0 To 4
                            JctConstant(PumpJctIndex, I) = junctionPumpOperatingPointDemand(I)
                        Next

                        ' The pump is briefly set back to curve type so CompressorDP evaluates it
                        ' at this mass flow and the starting speed, then returned to fixed flow
                        ' for the next solve.
                        JctObj(PumpJctIndex).JPump.PumpType = PumpTypeEnum.PumpTypeCurve
                        UserSpecifiedPumpHead = CompressorDP(PumpJctIndex, VFlowStep * TotalMassFlow, True, StartingSpeed) * PressureUnitsFactor

                        JctObj(PumpJctIndex).JPump.PumpType = PumpTypeEnum.PumpTypeVolFlow
                        ' The series points were already added above, so this recomputed head only
                        ' feeds MaxHead.
                        MaxHead = CommonNumbers.Maximum(UserSpecifiedPumpHead, MaxHead)
                        If UserSpecifiedPumpHead < 0 Then UserSpecifiedPumpHead = 0
                    End If
                End If
            Next

        Catch ex As Exception
        Finally 'These get done regardless.

            ' Only one of the plain and corrected curves is returned, both under the same
            ' localized name; a series with no points is left out.
            If Not ShowCorrected AndAlso SystemSeries IsNot Nothing Then
                With SystemSeries
                    .Name = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                End With
                If SystemSeries.XData.Count > 0 Then SeriesList.Add(SystemSeries)
            End If
            If ShowCorrected AndAlso CorrectedSeries IsNot Nothing Then
                With CorrectedSeries
                    .Name = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve")
                End With
                If CorrectedSeries.XData.Count > 0 Then SeriesList.Add(CorrectedSeries)
            End If

            If ShowCorrection AndAlso CorrectionSeries IsNot Nothing Then
                With CorrectionSeries
                    ' Example: junction 5 at speed 0.85 gets a name ending "(J5 @ 85%)"; at speed
                    ' 1 the percentage is omitted.
                    .Name = PumpTypeText & " Correction " & CommonStrings.AddParen("J" & GlobalDeclarations.JctObj(PumpJctIndex).Number.ToString & _
                        If(StartingSpeed = 1, "", " @ " & CStr(StartingSpeed * 100) & "%"), False)
                End With
                If CorrectionSeries.XData.Count > 0 Then SeriesList.Add(CorrectionSeries)
            End If

            ' Clears the progress message whether the sweep finished, was cancelled or failed.
            Graph.FormGraphCancel.DisplayStatus("", True)

        End Try

        ' Runs after the Try block, which the Catch always lets the code reach, so the pump and
        ' valves are restored even after a cancel.
        GlobalDeclarations.JctObj(PumpJctIndex).CopyMeFrom(Kept_PumpInfo, CopyWhat.EverySolverProperty)
        For Each junctionKey As Integer In Instruction.IgnoreControlValveByTag.Keys
            Dim controlValveIndex As Integer = JctIndexFromTag(junctionKey)
            GlobalDeclarations.JctObj(controlValveIndex).CopyMeFrom(Kept_CtrlVlvInfo(junctionKey), CopyWhat.EverySolverProperty)
        Next

        ' Solver error is cleared and outputs recomputed in display-only mode, so the shown
        ' results come from the restored model rather than the last graph point.
        SolveMod.SolverError = SolveMod.SolverErrorEnum.NO_ERRORS
        RunSolver(SolveMod.runsolverEnum.runsolverDisplayOutputOnly, JumpOutOfSolver, "")
        SolveMod.SortOutputByTag()
        Return SeriesList

    End Function


#End Region

End Module
