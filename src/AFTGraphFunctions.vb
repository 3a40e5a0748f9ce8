' Builds a composite system curve for a set of pumps by sweeping flow rates, forcing the pumps to
' each flow, solving the model and recording the summed or averaged head rise across the pumps as
' the curve's pressure. The instruction supplies the pumps, flow range, units and control valve
' handling, and it collects a running text explanation of each step. During the sweep the function
' edits shared model state in JctObj and SolveMod: pump types, design flows, special conditions,
' polynomial constants and control valve states. After the sweep, including after a cancel or a
' solver failure inside it, each pump and listed valve is copied back from restoration points
' taken at entry. The solver is then run again and archived output is restored. The solved points
' are returned as a list holding the system curve series and, in correction mode, any per-pump
' correction series.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Collections.Generic
Imports System.Linq
Imports Northwoods.Go

Partial Module AFTGraphFunctions

#Region "Pump System Curve Functions (*P)"


    ''' <summary>
    ''' Returns an empty list when no point was solved. ShowCorrected only has an effect when
    ''' EnableMisaVoFeatures is on.
    ''' </summary>
    Public Function BuildPvSSeries_MultiPump_SystemCurve(ByVal Instruction As AFTGraphInstruction_PumpvSystem, ByVal ShowCorrected As Boolean) As List(Of AFTSeries)

        'Purpose:   System curve series data for multiple pumps is obtained by running the solver repetitively
        '           at a sweep of flow rates through the pumps (parallel or series relationship).
        Dim stopStatus As Boolean
        Dim Series As New List(Of AFTSeries)
        Dim ModelTitle As String
        Dim LocalData As String

        Dim NumSystemDataPoints As Integer = Instruction.NumberOfPointsPerCurve
        ' Snapshots of the pump and control valve junctions are taken before anything is changed.
        ' The cleanup after the Try copies them back by tag, so they must be captured here, before
        ' the sweep edits the junctions.
        Dim PumpRestorePoints As Dictionary(Of Integer, JunctionCommon) = Instruction.CreatePumpRestorationPoints()
        Dim VlvRestorePoints As Dictionary(Of Integer, JunctionCommon) = Instruction.CreateControlValveRestorationPoints()

        Dim NumberOfPumps As Integer
        ' NumberOfPumps is a mode flag, not a count. 1 means parallel and 0 means series, and
        ' every later Select Case branches on it.
        If Instruction.PumpSysCurveType = AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.Parallel Then
            NumberOfPumps = 1
            LocalData = "Parallel"
        Else
            NumberOfPumps = 0
            LocalData = "Series"
        End If

        Instruction.CurveExplanation.Append(vbCr & "Number of " & PumpTypeText & "s in Composite Curve = " & Instruction.PumpCurveSetByTag.Count)
        Instruction.CurveExplanation.Append(vbCr & PumpTypeText & " Relationship: " & LocalData)

        '-- use total corrected flowrate through all pumps to define flow range of the curves.
        Dim ConversionBasis As Single
        Dim FlowStart As Single
        Dim FlowFactor As Single
        Dim FlowEnd As Single
        Dim xData As Single
        Dim yData As Single
        Dim dData As Single

        ' Both flags start in standard mode and flip together. At most one of the two
        ' series-building blocks after the Try can therefore run.
        Dim ApplyStandardPumpCurves As Boolean = True
        Dim ApplyPipingFrictionCorrection As Boolean = False
        ' Correction mode is only reachable with MisaVo features on. Either the ShowCorrected
        ' argument or any single pump set to corrected turns it on and suppresses the standard
        ' system curve.
        If GlobalDeclarations.EnableMisaVoFeatures Then

            For Each setData In Instruction.PumpCurveSetByTag.Values
                If setData.ShowCorrected = True Then
                    ApplyStandardPumpCurves = False
                    ApplyPipingFrictionCorrection = True
                End If
            Next

            If ShowCorrected Then
                ApplyStandardPumpCurves = False
                ApplyPipingFrictionCorrection = True
            End If
        End If

        Instruction.CurveExplanation.Append(vbCr & PumpTypeText & "s included in curve:")
        Dim PumpWorkingDataByIndex As New Dictionary(Of Integer, PvS_PumpWorkingData)
        ' Working data is keyed by junction tag. PumpIndex holds the junction index used for
        ' JctObj and the solver arrays. Each record is passed to GetPumpConversionFactors before
        ' any of its flow split or factor fields are read.
        For Each tag In Instruction.PumpCurveSetByTag.Keys
            Dim pumpData As New PvS_PumpWorkingData

            With pumpData
                .PumpIndex = JctIndexFromTag(tag)
                .EndOfCurve = Instruction.GetPumpData(tag).FlowEndOfCurve
                .PumpAtEndOfCurve = False

                ' Pump station data and the per-pump ShowCorrection flag are loaded only when
                ' EnableMisaVoFeatures is on.
                If GlobalDeclarations.EnableMisaVoFeatures Then
                    .PumpStationInfo = Instruction.GetPumpStationData(tag)
                    .ShowCorrection = Instruction.PumpCurveSetByTag(tag).ShowCorrection
                End If
            End With

            Instruction.CurveExplanation.Append(vbCr & vbTab & JctObj(pumpData.PumpIndex).NumberAndName(True, 1, True))
            PumpWorkingDataByIndex.Add(tag, pumpData)
        Next

        LocalData = ""
        Dim Series1DataArray As New List(Of Single)
        Dim Series2DataArray As New List(Of Single)
        Dim Series3DataArray As New List(Of Single)
        ' Per-pump correction x and y lists are keyed by pump tag, so that each pump can become
        ' its own series at the end.
        Dim Series4DataArray As New Dictionary(Of Integer, List(Of Single))
        Dim Series5DataArray As New Dictionary(Of Integer, List(Of Single))

        Try
            LocalData = "Curves shown as:"
            LocalData = LocalData & vbCr & vbTab & PressureParameterText(Instruction.PressureType, 0, 0, False) & " in " & Instruction.PressureUnits & " vs."
            LocalData = LocalData & vbCr & vbTab & FlowParameterText(Instruction.FlowType, 0) & " in " & Instruction.FlowUnits
            Instruction.CurveExplanation.Append(vbCr & LocalData)

            ' The instruction's flow range is the total through all pumps. Parallel mode divides
            ' it by the pump count so the sweep runs per pump. For example, a range of 0 to 200
            ' with two pumps sweeps each pump from 0 to 100, and the plotted flow is multiplied
            ' back by the count.
            Select Case NumberOfPumps
                Case 0
                    FlowStart = Instruction.FlowRange.Item2
                    FlowEnd = Instruction.FlowRange.Item3
                Case 1
                    FlowStart = Instruction.FlowRange.Item2 / Instruction.PumpCurveSetByTag.Count
                    FlowEnd = Instruction.FlowRange.Item3 / Instruction.PumpCurveSetByTag.Count
            End Select

            ' This is the step between adjacent sweep points. The loop below uses FlowStart + (nP
            ' - 1) * FlowFactor for nP from 1 to NumSystemDataPoints.
            FlowFactor = (FlowEnd - FlowStart) / (NumSystemDataPoints - 1)
            ' A zero start flow is replaced, so the sweep never asks for zero flow. The step is
            ' not recomputed. With start 0, end 100 and 11 points, the non-MisaVo path sweeps 10
            ' to 110. The other path starts at 0.01 (0.0001 of the end).
            If FlowStart = 0 Then
                If GlobalDeclarations.EnableMisaVoFeatures = False Then
                    FlowStart = FlowFactor
                Else
                    FlowStart = FlowEnd * 0.0001
                End If
            End If

            ' Conversion factors must be set here. The operating point report reads
            ' FlowSplitFactor, and the head recalculation inside the sweep reads the flow and
            ' pressure factors.
            For Each tag In Instruction.PumpCurveSetByTag.Keys
                GetPumpConversionFactors(Instruction, PumpWorkingDataByIndex(tag), ConversionBasis)
            Next

            Instruction.CurveExplanation.Append(vbCr & "Operating point for each pump:")
            For Each pData In PumpWorkingDataByIndex.Keys
                LocalData = vbTab & JctObj(PumpWorkingDataByIndex(pData).PumpIndex).NumberAndName(True, 1, True)

                ' The buffer is sized 0 to MaxJctIndex so it can be indexed directly by junction
                ' index. It is filled with flow and then refilled with pressure. When FlowType
                ' matches neither case, it keeps zeros.
                Dim JctCurrentOutput(GlobalDeclarations.MaxJctIndex) As Double
                Select Case Instruction.FlowType
                    Case FlowTypeEnum.TYPE_VOLFLOW
                        Call GetJctOutputVars(JctCurrentOutput, eParam.Flow, Instruction.FlowUnits, eJctUse.Use, True, -1, False, ePrecision.eUseParamPrecision, True)
                    Case FlowTypeEnum.TYPE_MASSFLOW
                        Call GetJctOutputVars(JctCurrentOutput, eParam.Mass_Flow, Instruction.FlowUnits, eJctUse.Use, True, -1, False, ePrecision.eUseParamPrecision, True)
                End Select
                Dim flow As Double = JctCurrentOutput(PumpWorkingDataByIndex(pData).PumpIndex)
                LocalData &= vbTab & FormattedNumber(flow, flow, flow, -1) & " " & Instruction.FlowUnits

                Select Case Instruction.PressureType
                    Case PressureTypeEnum.TYPE_HGL
                        Call GetJctOutputVars(JctCurrentOutput, eParam.HGL, Instruction.PressureUnits, eJctUse.Use, True, -1, False, ePrecision.eUseParamPrecision, True)
                    Case PressureTypeEnum.TYPE_PRESSURE
                        Call GetJctOutputVars(JctCurrentOutput, eParam.Pressure, Instruction.PressureUnits, eJctUse.Use, True, -1, False, ePrecision.eUseParamPrecision, True)
                End Select
                ' The pressure read at the pump junction is negated before it is reported as head.
                ' These values come from the output held before any sweep solve, so the section
                ' describes the model's current operating point.
                Dim head As Double = -JctCurrentOutput(PumpWorkingDataByIndex(pData).PumpIndex)
                ' The flow variable is reused for the pump's share of total flow as a percent. A
                ' split factor of 0.25 prints 25.
                flow = PumpWorkingDataByIndex(pData).FlowSplitFactor * 100
                LocalData &= vbTab & FormattedNumber(head, head, head, -1) & " " & Instruction.PressureUnits
                LocalData &= vbTab & "Percent of total flow = " & FormattedNumber(flow, flow, flow, -1)

                Instruction.CurveExplanation.Append(vbCr & LocalData)
            Next
            Instruction.CurveExplanation.AppendLine()

            '-- change the pump data structure to match the correct pump type.
            Dim DataTableCorrectionRequired As Boolean = False
            ' Five polynomial constants are kept per pump, indexed 0 to 4. The head recalculation
            ' can then put them back into SolveMod.JctConstant after each solve.
            Dim PumpAffinityConstantsByTag As New Dictionary(Of Integer, Single())
            For Each pData In PumpWorkingDataByIndex.Keys
                Dim newAffinityConstants(4) As Single
                PumpAffinityConstantsByTag.Add(pData, newAffinityConstants)
            Next
            If NumberOfPumps = 1 Then
                '-- For parallel pumps, we can run the full range.
                For Each PumpAffinityTag In PumpWorkingDataByIndex.Keys
                    'Get original "per pump" constants from the model 
                    For i As Integer = 0 To 4
                        PumpAffinityConstantsByTag(PumpAffinityTag)(i) = SolveMod.JctConstant(PumpWorkingDataByIndex(PumpAffinityTag).PumpIndex, i)
                    Next

                    ' A positive CompressorBaseDensity on any pump turns on the head recalculation
                    ' after each solve. Only this parallel branch sets the flag, so a series sweep
                    ' never recalculates.
                    If JctObj(PumpWorkingDataByIndex(PumpAffinityTag).PumpIndex).JPump.CompressorBaseDensity > 0 Then DataTableCorrectionRequired = True

                    ' Each parallel pump is switched to the curve type and given the instruction's
                    ' flow units, the units in which DesignFlowHead is set during the sweep.
                    JctObj(PumpWorkingDataByIndex(PumpAffinityTag).PumpIndex).JPump.PumpType = PumpTypeEnum.PumpTypeCurve
                    JctObj(PumpWorkingDataByIndex(PumpAffinityTag).PumpIndex).JPump.DesignFlowHeadUnits = Instruction.FlowUnits
                Next
            Else
                ' In series mode only the first pump in key order becomes a fixed-flow pump
                ' (volumetric or mass, matching FlowType) with an active special condition. Every
                ' other pump gets the end-of-curve condition. The sweep later sets DesignFlowHead
                ' only on that same first pump.
                Dim IsFirstPump As Boolean = True
                For Each PumpAffinityTag In PumpWorkingDataByIndex.Keys
                    If IsFirstPump Then
                        IsFirstPump = False
                        JctObj(PumpWorkingDataByIndex(PumpAffinityTag).PumpIndex).JPump.PumpType = If(Instruction.FlowType = FlowTypeEnum.TYPE_VOLFLOW, _
                                                                                                      PumpTypeEnum.PumpTypeVolFlow, PumpTypeEnum.PumpTypeMassFlow)
                        JctObj(PumpWorkingDataByIndex(PumpAffinityTag).PumpIndex).JPump.DesignFlowHeadUnits = Instruction.FlowUnits
                        JctObj(PumpWorkingDataByIndex(PumpAffinityTag).PumpIndex).SpecialCondition = eJctSpecialCondition._SCPumpSpecialCondition_Active
                    Else
                        JctObj(PumpWorkingDataByIndex(PumpAffinityTag).PumpIndex).SpecialCondition = eJctSpecialCondition._SCPumpSpecialCondition_AtFlowEndOfCurve
                    End If
                Next
            End If
            Instruction.CurveExplanation.AppendLine()
            Instruction.CurveExplanation.Append(vbCr & "PLOTTING SYSTEM CURVE" & vbCr)
            Instruction.CurveExplanation.Append(vbCr & "Note that all " & PumpTypeText & "s below are set to Fixed Flows at the flow rates reported below.")
            Instruction.CurveExplanation.Append(vbCr & "The resulting Head Rise across each " & PumpTypeText & " at the Fixed Flow is also reported below.")
            Instruction.CurveExplanation.Append(vbCr & "The Head Rise across each " & PumpTypeText & " equals the system curve Head Loss at that flowrate through that pump.")
            Instruction.CurveExplanation.Append(vbCr & "The Head Loss values are averaged together to obtain the system curve ")
            Instruction.CurveExplanation.AppendLine()


            '-- If we are going to modify the control valve behavior, we must save their current state
            '-- And we must prepare them for being in their new state.
            '-- if the valve has IgnoreControlValveDuringCurveCalcs set TRUE the valve should be set to User Specified and Full Open (Good to go)
            '-- if the valve has IgnoreControlValveDuringCurveCalcs set FALSE the valve should remain in User Specified and Never Fail (no change required)

            For Each vlvTag In Instruction.IgnoreControlValveByTag.Keys
                ' Valves not listed in IgnoreControlValveByTag keep their state. Each listed valve
                ' is changed here and restored from VlvRestorePoints after the Try.
                Dim jctIndex As Integer = JctIndexFromTag(vlvTag)
                If Instruction.IgnoreControlValveByTag(vlvTag) = True Then
                    With JctObj(jctIndex)
                        .JControlValve.ClosedType = eClosedVlvTypeEnum._ClosedUserSpecified
                        .SpecialCondition = eJctSpecialCondition._SCControlValveSpecialCondition_AtSetting
                    End With
                    LocalData = "Control valve " & JctObj(jctIndex).NumberAndName(True, 1, True)
                    LocalData &= " treated as not controlling and in Full Open state."
                    Instruction.CurveExplanation.Append(vbCr & LocalData)
                Else
                    JctObj(jctIndex).JControlValve.ClosedType = eClosedVlvTypeEnum._ClosedNeverFail
                    LocalData = "Control valve " & JctObj(jctIndex).NumberAndName(True, 1, True)
                    LocalData &= " treated as controlling and in Never Fail state (will add pressure if necessary)."
                    Instruction.CurveExplanation.Append(vbCr & LocalData)
                End If
            Next


            '-- This is what we will modify down stream pressure or flow to on each run
            Dim tqFactor As Single = 0
            ' In correction mode the point count may grow so the sweep reaches the furthest pump
            ' end of curve. Each end flow is scaled to a composite flow and then turned into a
            ' point number. With EndOfCurve 50, 2 parallel units, split 0.5, 2 pumps, start 10 and
            ' step 10, the result is (100 - 10) / 10 + 1 = 10.
            If EnableMisaVoFeatures And ApplyPipingFrictionCorrection Then
                'Get the last point of each pump.  The max of these will be what our system curve will 
                'extend out to
                For Each pData In PumpWorkingDataByIndex.Keys
                    With PumpWorkingDataByIndex(pData)
                        If .EndOfCurve > 0 Then
                            ' The Single result is rounded when it is assigned to Integer. The
                            ' count changes only when the result exceeds the current count minus
                            ' one, so with 11 points a result of 10 keeps 11.
                            Dim compChkPoint As Integer = ((.EndOfCurve * JctObj(.PumpIndex).JPump.NumberParallelPumps / (.FlowSplitFactor * PumpWorkingDataByIndex.Count) - FlowStart) / FlowFactor) + 1

                            If compChkPoint > NumSystemDataPoints - 1 Then
                                NumSystemDataPoints = compChkPoint
                            End If

                            If tqFactor < .EndOfCurve Then
                                tqFactor = .EndOfCurve
                            End If
                        End If
                    End With
                Next
            End If

            Dim statmsg = "Please wait. Generating " & PumpTypeText & " curve vs. system curve. " & vbCr
            FormGraphCancel.DisplayStatus(statmsg, True)

            If EnableMisaVoFeatures And ApplyPipingFrictionCorrection Then
                ' Each pump station's arrays are resized to the final point count, since ReDim
                ' gives indices 0 to NumFlowPoints. Its piping pressure data restarts with a
                ' single zero point, so this must run after the point count is settled above.
                For Each pumpStation In Instruction.PumpStationInfo
                    With pumpStation
                        .NumFlowPoints = NumSystemDataPoints
                        ReDim .FlowPoint(.NumFlowPoints)
                        ReDim .PipingdH(.NumFlowPoints)
                        ReDim .dEGL(.NumFlowPoints)
                        ReDim .PumpdH(.NumFlowPoints)
                        ReDim .SystemdH(.NumFlowPoints)
                        .PumpStationPipingdP = New RawDataSet()
                        .PumpStationPipingdP.AddXYData(0, 0, 1, 0, False)
                    End With
                Next
            End If

            ' Each pass solves the model once at one swept flow. With FlowStart 10 and FlowFactor
            ' 10, point 3 sweeps 30. Points are appended in order, so the series lists stay
            ' aligned with nP.
            For nP = 1 To NumSystemDataPoints
                ' The pump count captured here divides the parallel head sum below.
                Dim TotalNumberPumpTagsOriginal As Integer = PumpWorkingDataByIndex.Count

                '-- CALCULATE THE FLOW RATE TO SWEEP, BY POINT:
                Dim FlowBeingSwept As Single = ((nP - 1) * FlowFactor) + FlowStart

                '-- for series pumps, only the first pump carries the swept flow
                '-- for parallel pumps, set the design flow rate of each pump to its share of the swept flow
                Select Case NumberOfPumps
                    ' Only the first pump in key order gets the flow, because of the Exit For. If
                    ' that pump stands for several pumps, NumPumps splits the flow, so 60 with
                    ' NumPumps 3 sets 20.
                    Case 0
                        For Each pId In PumpWorkingDataByIndex.Keys
                            If JctObj(PumpWorkingDataByIndex(pId).PumpIndex).JPump.NumPumps > 1 Then
                                JctObj(PumpWorkingDataByIndex(pId).PumpIndex).JPump.DesignFlowHead = FlowBeingSwept / JctObj(PumpWorkingDataByIndex(pId).PumpIndex).JPump.NumPumps
                            Else
                                JctObj(PumpWorkingDataByIndex(pId).PumpIndex).JPump.DesignFlowHead = FlowBeingSwept
                            End If
                            Exit For
                        Next
                    Case 1
                        For Each pId In PumpWorkingDataByIndex.Keys
                            ' Each parallel pump gets the swept flow divided by its
                            ' NumberParallelPumps, so 30 with 2 units sets 15.
                            JctObj(PumpWorkingDataByIndex(pId).PumpIndex).JPump.DesignFlowHead = FlowBeingSwept / JctObj(PumpWorkingDataByIndex(pId).PumpIndex).JPump.NumberParallelPumps
                        Next
                End Select

                ' The title is passed to RunSolver and labels the run with the point number and
                ' swept flow.
                ModelTitle = " " & PumpTypeText & " vs. System Curve, Plot Point # = " & CommonStrings.ToSTR(nP) & ", Flow = " & CommonStrings.ToSTR(FlowBeingSwept) & " " & Instruction.FlowUnits

                '--  AND RUN THE MODEL
                Dim stopMessage As String = statmsg & " Point " & CommonStrings.ToSTR(nP) & " of " & CommonStrings.ToSTR(NumSystemDataPoints) & ", Flow = " & CommonStrings.ToSTR(FlowBeingSwept) & " " & Instruction.FlowUnits & " ."
                FormGraphCancel.DisplayStatus(stopMessage, True)

                'While Graphing Annotations, we will not DoEvents
                If AnyGraphAnnotationsGenerating() = False Then
                    Application.DoEvents()
                End If

                If FormGraphCancel.DisplayStatusCancel = True Then
                    stopStatus = True
                    ' The throw leaves the loop for the Catch, which only logs. Points already
                    ' collected still become series, and the model is still restored.
                    Throw New Exception("Graph cancelled.")
                End If

                ' RunSolver sets stopStatus when the solve fails. The throw on the next line then
                ' ends the sweep the same way a cancel does.
                RunSolver(runsolverEnum.runsolverGraph, stopStatus, ModelTitle)

                If stopStatus Then Throw New Exception("Solver Error Occurred")
                If stopStatus = False Then
                    '-- CALCULATE THE EQUIVALENT PRESSURE SWEEP VALUE, GRABBING FROM THE LAST RUN AN UPSTREAM PRESSURE (OR EGL HGL)
                    '-- TYPICAL OUTPUT: "Pressure/Sweep Value Point #, Total Pressure Point ="

                    Dim UpstreamValue As Single = 0
                    Dim DownstreamValue As Single = 0

                    Dim JctFCPressure(GlobalDeclarations.MaxJctIndex) As Double
                    ' The head at each point is the sum, over all pumps, of the negated pressure
                    ' output at each pump junction. This is the head rise across each fixed-flow
                    ' pump.
                    For Each pumpTag In PumpWorkingDataByIndex.Keys
                        Select Case Instruction.PressureType
                            Case PressureTypeEnum.TYPE_HGL
                                Call GetJctOutputVars(JctFCPressure, eParam.HGL, Instruction.PressureUnits, eJctUse.Use, True, -1, False, ePrecision.eUseParamPrecision, True)
                            Case PressureTypeEnum.TYPE_PRESSURE
                                Call GetJctOutputVars(JctFCPressure, eParam.Pressure, Instruction.PressureUnits, eJctUse.Use, True, -1, False, ePrecision.eUseParamPrecision, True)
                        End Select

                        UpstreamValue -= JctFCPressure(PumpWorkingDataByIndex(pumpTag).PumpIndex)
                    Next

                    ' Series mode plots the swept flow against the summed head rise. Parallel mode
                    ' plots total flow (per-pump flow times the pump count) against the average
                    ' rise. For example, two pumps at 30 with rises 40 and 44 give x = 60 and y =
                    ' 42.
                    Select Case NumberOfPumps
                        Case 0
                            yData = UpstreamValue
                            If ApplyPipingFrictionCorrection Then dData = DownstreamValue
                            xData = FlowBeingSwept
                            yData = UpstreamValue
                        Case 1
                            yData = UpstreamValue / PumpWorkingDataByIndex.Count
                            xData = FlowBeingSwept * PumpWorkingDataByIndex.Count
                            yData = UpstreamValue / TotalNumberPumpTagsOriginal
                    End Select

                    '-- Add this result to the Pressure vs. Flow Arrays
                    If nP <= NumSystemDataPoints Then
                        Series1DataArray.Add(xData) '<-- add x
                        Series2DataArray.Add(yData) '<-- add y

                        ' Series3 is filled only in correction mode, so it has one entry per point
                        ' exactly when it becomes the plotted series.
                        If ApplyPipingFrictionCorrection Then
                            Series3DataArray.Add(dData) '<-- add y
                        End If

                        LocalData = "Graphed Data Point #" & nP & " Composite System Flow = " & FormattedNumber(xData, xData, xData, -1)
                        LocalData &= vbCr & "Graphed Data Point #" & nP & " Composite System Pressure/Head = " & FormattedNumber(yData, yData, yData, -1) & " " & Instruction.PressureUnits
                        Instruction.CurveExplanation.Append(vbCr & LocalData)
                        If ApplyPipingFrictionCorrection Then
                            LocalData = "  Corrected Data Point #" & nP & " Composite System Pressure/Head = " & FormattedNumber(dData, dData, dData, -1) & " " & Instruction.PressureUnits
                            Instruction.CurveExplanation.Append(vbCr & LocalData)
                        End If
                        Instruction.CurveExplanation.AppendLine()
                    End If

                    ' The head recalculation runs only when no pump's type is above the curve type
                    ' in enum order. It also needs DataTableCorrectionRequired, which is set only
                    ' in the parallel setup.
                    Dim correctBackPumpRelationship As Boolean = True
                    For Each pumpTag In PumpWorkingDataByIndex.Keys
                        If JctObj(PumpWorkingDataByIndex(pumpTag).PumpIndex).JPump.PumpType > PumpTypeEnum.PumpTypeCurve Then
                            correctBackPumpRelationship = False
                            Exit For
                        End If
                    Next

                    If correctBackPumpRelationship And DataTableCorrectionRequired Then
                        UpstreamValue = 0
                        For Each pumpTag In PumpWorkingDataByIndex.Keys
                            JctObj(PumpWorkingDataByIndex(pumpTag).PumpIndex).JPump.PumpType = PumpTypeEnum.PumpTypeCurve
                            ' Putting the saved constants back before CompressorDP makes the head
                            ' come from each pump's own original constants at the swept flow.
                            ' FactorFlowToMDot converts that flow, and FactorDPFromPSID converts
                            ' the result back to output units.
                            For n = 0 To 4
                                '-- set the JCT polynomial to the original parallel data values
                                SolveMod.JctConstant(PumpWorkingDataByIndex(pumpTag).PumpIndex, n) = PumpAffinityConstantsByTag(pumpTag)(n)
                            Next
                            '-- total heads across "N" pumps
                            PumpWorkingDataByIndex(pumpTag).DP = CompressorDP(PumpWorkingDataByIndex(pumpTag).PumpIndex, FlowBeingSwept * PumpWorkingDataByIndex(pumpTag).FactorFlowToMDot, True, PumpWorkingDataByIndex(pumpTag).Speed, False, False, PumpWorkingDataByIndex(pumpTag).RhoLocal) * PumpWorkingDataByIndex(pumpTag).FactorDPFromPSID
                            ' Clamping to zero keeps one pump from lowering the summed head.
                            If PumpWorkingDataByIndex(pumpTag).DP < 0 Then PumpWorkingDataByIndex(pumpTag).DP = 0 'This should not be required. Check for massive flow rates outside the design envelope if this ever fires.
                            UpstreamValue += PumpWorkingDataByIndex(pumpTag).DP
                            JctObj(PumpWorkingDataByIndex(pumpTag).PumpIndex).JPump.PumpType = PumpTypeEnum.PumpTypeCurve
                        Next

                        '-- for series pumps, leave "as is"
                        '-- for parallel pumps, sum heads and divide by N
                        Select Case NumberOfPumps
                            Case 0
                                UpstreamValue = UpstreamValue
                            Case 1
                                UpstreamValue = UpstreamValue / PumpWorkingDataByIndex.Count
                        End Select

                        yData = UpstreamValue
                        ' The recomputed head replaces the y value just appended for this point,
                        ' so the x and y lists stay the same length.
                        Series2DataArray(Series2DataArray.Count - 1) = yData
                    End If
                End If

            Next nP

        Catch ex As Exception
            WriteLog(ex)
        End Try


        ' Standard mode plots Series2 against the flows, and correction mode plots Series3
        ' instead. Nothing is added when no point was collected, so a cancel at the first point
        ' returns an empty list.
        If ApplyStandardPumpCurves And Not ApplyPipingFrictionCorrection AndAlso Series1DataArray.Count > 0 Then
            Series.Add(New AFTSeries(LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve", "", "", "", "", "", ""), Series1DataArray, Series2DataArray, Nothing, GraphTypeEnum.PumpVsSystemCurve, 1))
        End If

        If ApplyPipingFrictionCorrection AndAlso Series1DataArray.Count > 0 Then
            Series.Add(New AFTSeries(LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve", "", "", "", "", "", ""), Series1DataArray, Series3DataArray, Nothing, GraphTypeEnum.PumpVsSystemCurve, 1))

            ' One extra series is added for each key in Series4DataArray whose pump has
            ' ShowCorrection set, and Series5DataArray must hold the same keys. The label carries
            ' the junction number and, when Speed is not 1, the speed as a percent, so 0.9 gives
            ' "@ 90%".
            For Each pumpTag In Series4DataArray.Keys
                If PumpWorkingDataByIndex(pumpTag).ShowCorrection Then
                    Dim graphHeader As String

                    Dim pumpSpeed As Single = JctObj(PumpWorkingDataByIndex(pumpTag).PumpIndex).JPump.Speed
                    graphHeader = PumpTypeText & " Correction " & AddParen("J" & JctObj(PumpWorkingDataByIndex(pumpTag).PumpIndex).Number.ToString & If(pumpSpeed <> 1, " @ " & pumpSpeed * 100 & "%", ""), False)
                    Series.Add(New AFTSeries(graphHeader, Series4DataArray(pumpTag), Series5DataArray(pumpTag), Nothing, GraphTypeEnum.PumpVsSystemCurve, 1))
                End If
            Next
        End If

        'clear the message box for the next graph
        FormGraphCancel.DisplayStatus("", True)

        '-- Restore the pump data from copies.  This pump data must be identical to what the user had when he ran the graph command.
        '-- Otherwise, when we later run the model, we update the jct structure with the pump data that was changed, and the results will be slightly different
        For Each pId In PumpWorkingDataByIndex.Keys
            ' Restoration sits after the Try, so it runs after a normal finish, a cancel or a
            ' solver error. Pumps and valves are copied back by the same tags used to capture
            ' them.
            JctObj(PumpWorkingDataByIndex(pId).PumpIndex).CopyMeFrom(PumpRestorePoints(pId), CopyMeFlags.ciDerivedData)
        Next

        '-- Restore the original control valve states
        For Each VlvTag In Instruction.IgnoreControlValveByTag.Keys
            Dim VlvIndex As Integer = JctIndexFromTag(VlvTag)
            JctObj(VlvIndex).CopyMeFrom(VlvRestorePoints(VlvTag), CopyMeFlags.ciDerivedData)
        Next

        ' With the junctions restored, model and leg status are reset and solver errors cleared.
        ' One more solve then runs with an empty title so solver state matches the restored
        ' inputs. Only after that is the archived output brought back and re-sorted by tag.
        SetModelStatus(True, False, True)
        DetermineLegStatus(False)

        '-- Reset the solver errors
        SolverError = SolverErrorEnum.NO_ERRORS

        ModelTitle = ""
        RunSolver(runsolverEnum.runsolverGraph, stopStatus, ModelTitle)

        'restore the output that was seen in the most recent time step
        ScenarioMgr.UnarchiveOutput(1, False)

        SortOutputByTag()

        BuildPvSSeries_MultiPump_SystemCurve = Series

    End Function

#End Region

End Module
