' Builds the series for a profile plot, which shows a value against distance along a flow path of
' pipes, for one scenario. The values come from the transient output file or from the model's pipe
' objects. The main function walks the path's pipes in order, pairing pipe i with junction i, and
' keeps a running distance so that each pipe's points start where the previous pipe ended. Points
' go into raw x/y buffers keyed by series kind, and those buffers are wrapped into AFTSeries at
' the end. The module-level JunctionLabels table is reset and filled only for whole-run series of
' the current scenario. A helper converts absolute pressures into the requested gauge units.
#If _MyType <> "Empty" Then


Partial Module AFTGraphFunctions

    'Profile Plots
    ''' <summary>
    ''' Builds the profile series for one scenario along the group's flow path. TimeStep -1 gives
    ''' max, min and steady-state series; any other step gives one animation series. AddScenarioText
    ''' also selects output-file data over model data and prefixes the scenario name.
    ''' </summary>
    Public Function BuildAllProfileSeriesForScenario(Instruction As AFTGraphInstruction_Standard, _
                                                     ParamInfo As AFTGraphParameterInfo, _
                                                     ScenarioIndex As Integer, _
                                                     YAxisNum As Integer, _
                                                     AddScenarioText As Boolean, _
                                                     GroupName As String, _
                                                     Optional TimeStep As Integer = -1) As List(Of AFTSeries)

        Dim ReturnSeries As New List(Of AFTSeries)
        ' Each key in this dictionary is one series kind to be built, and its value collects that
        ' series' x and y points. Only the keys added below get data or series.
        Dim [handles] As Dictionary(Of paramValEnum, ProfileSeriesRawData) = Nothing
        Dim labelPosition As Single
        ' The factor and offset start as an identity, so y = Param_Offset + Param_Factor * raw
        ' leaves the raw value unchanged unless the call below sets them.
        Dim Param_Factor As Single = 1.0
        Dim Param_Offset As Single = 0.0
        ' XUnits is a multiplier from feet to the axis length unit. Every length read in feet
        ' below is scaled by it.
        Dim XUnits As Single = Convert_From_Feet(ParamInfo.XUnits)
        ' Despite its name, this holds the Y units string. It is tested later for standard or
        ' normal flow units.
        Dim pressureUnits As String = ParamInfo.YUnits
        GetProfileParameterConversionFactorAndOffset(ParamInfo.ParameterID, _
            Param_Factor, Param_Offset, pressureUnits)

        'Steady-state and animation over transient solution do not contain 3 groups of data
        [handles] = New Dictionary(Of paramValEnum, ProfileSeriesRawData)
        ' A whole-run plot needs max, min and steady-state buffers. An animation frame needs one
        ' buffer, chosen by the animate mode.
        If (TimeStep = -1) Then 'flatfile - steady state or transient data
            [handles].Add(paramValEnum.paramValMax, New ProfileSeriesRawData)
            [handles].Add(paramValEnum.paramValMin, New ProfileSeriesRawData)
            UpdateParameterSpecificFieldsAtTimeStep(ParamInfo, 0)
            [handles].Add(paramValEnum.paramValSteadyState, New ProfileSeriesRawData)
        Else  'animation
            If (Instruction.AnimateMode = AFTGraphInstruction_Standard.AnimationMode.Output) Then
                [handles].Add(paramValEnum.paramValAnimateOutfile, New ProfileSeriesRawData)
            Else
                [handles].Add(paramValEnum.paramValAnimateSolver, New ProfileSeriesRawData)
            End If
        End If

        ' Junction labels are rebuilt only for the whole-run plot of the current scenario, so
        ' animation frames and other scenarios leave the existing labels alone.
        If TimeStep = -1 And ScenarioIndex = ScenarioMgr.CurrentNumber Then JunctionLabels = New Hashtable

        Dim DataPoint As Integer = 0
        Dim PipeIndex As Integer
        Dim ArrowPipeNum As Integer
        Dim JctIndex As Integer = 0
        ' A negative or zero path offset is ignored. For example, an offset of 100 ft with XUnits
        ' 0.3048 starts the path at 30.48.
        Dim StartLenWithOffset As Single = 0.0 + If(Instruction.ProfilePlotFlowPathByGroupName(GroupName).FlowPathLengthFeetOffSet > 0, Instruction.ProfilePlotFlowPathByGroupName(GroupName).FlowPathLengthFeetOffSet, 0.0) * XUnits
        ' The segment-based path is used here. The other branch reads axial points straight from
        ' the output file.
        If GetAppNumber() <> 6 And Not (GetAppNumber() = 20 And FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady) Then
            For Each PipeIndex In Instruction.ProfilePlotFlowPathByGroupName(GroupName).PipeIndices
                Dim ArrowPipeNumAOTFF = PipeObj(PipeIndex).Number
                ' The model pipe number is mapped to its index in the output file. If the index is
                ' 0 the pipe is not there, and the function returns the still-empty list,
                ' discarding any points already gathered.
                ArrowPipeNum = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, ArrowPipeNumAOTFF, 0)
                If ArrowPipeNum = 0 Then Return ReturnSeries

                ' This is the pipe length from the output file, already converted to axis units.
                Dim PipeLen_ft_AOTF = XUnits * TransOutFile.GetPipeInputValue(ArrowPipeNum, TransientOutputFile.PipeInputDataEnum.pipeinputLenTotFeet, 0)
                Dim PipeNumSegs As Integer
                ' Multi-segment counts come from the output file for multi-scenario series and
                ' from the model pipe otherwise. A steady run without segments uses one segment,
                ' and a transient run uses the pipe's computing sections.
                If GetAppNumber() = 1 OrElse (GetAppNumber() = 9 And PipeObj(PipeIndex).NumLengthSegments > 1 And FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady) Then
                    If AddScenarioText Then
                        PipeNumSegs = CInt(TransOutFile.GetPipeInputValue(ArrowPipeNum, TransientOutputFile.PipeInputDataEnum.pipeinputNumLenSegs, 0))
                    Else
                        PipeNumSegs = PipeObj(PipeIndex).NumLengthSegments
                    End If
                Else
                    If FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then
                        PipeNumSegs = 1
                    Else
                        PipeNumSegs = TransOutFile.PipeNumComputeSec(ArrowPipeNum)
                    End If
                End If
                ' OrentVal tells whether the path enters the pipe at its first end (1) or at its
                ' far end. This relies on JctIndices being aligned with PipeIndices, with the
                ' junction list one entry longer.
                Dim OrentVal As Integer = FindPipeEndpoint(PipeIndex, Instruction.ProfilePlotFlowPathByGroupName(GroupName).JctIndices(JctIndex))
                ' For example, a pipe 300 long with 3 segments gives a spacing of 100.
                Dim AxPointIntervalAOTFF As Single = PipeLen_ft_AOTF / PipeNumSegs
                ' The loop is inclusive, so a pipe with N segments yields N+1 points, one at each
                ' segment boundary including both ends.
                For SegPtr = 0 To PipeNumSegs
                    Dim AxPointVal As Single
                    If GetAppNumber() = 6 Then
                        AxPointVal = TransOutFile.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_X, _
                                                                ArrowPipeNum, _
                                                                SegPtr, _
                                                                0.0, _
                                                                TimeStep, _
                                                                ParamInfo.XUnits, _
                                                                False)
                        AxPointIntervalAOTFF = AxPointVal
                    End If
                    Dim tmporentval As Integer
                    ' When the path runs against the pipe, the segment index is mirrored. For
                    ' example, with 4 segments, SegPtr 1 reads segment 3.
                    If (OrentVal = 1) Then
                        tmporentval = SegPtr
                    Else
                        tmporentval = PipeNumSegs - SegPtr
                    End If
                    ' The last point sits at the pipe's far end. Advancing the running length here
                    ' also sets the start for the next pipe.
                    If SegPtr = PipeNumSegs Then
                        StartLenWithOffset += PipeLen_ft_AOTF
                        labelPosition = StartLenWithOffset
                    Else
                        If GetAppNumber() = 6 Then
                            labelPosition = AxPointVal + StartLenWithOffset
                        Else
                            ' Multi-segment steady pipes place points at their cumulative segment
                            ' lengths. When the pipe is reversed, the distance is the total length
                            ' minus the cumulative length to the mirrored segment.
                            If PipeObj(PipeIndex).NumLengthSegments > 1 AndAlso FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then
                                If OrentVal = 1 Then
                                    If AddScenarioText Then
                                        If (SegPtr = 0) Then
                                            labelPosition = StartLenWithOffset
                                        Else
                                            labelPosition = StartLenWithOffset + TransOutFile.GetPipeCumLengthToSeg(ArrowPipeNum, tmporentval) * XUnits
                                        End If
                                    Else
                                        labelPosition = StartLenWithOffset + PipeObj(PipeIndex).LengthCumulative(tmporentval) * XUnits
                                    End If
                                Else
                                    If AddScenarioText Then
                                        If (SegPtr = 0) Then
                                            labelPosition = StartLenWithOffset
                                        Else
                                            labelPosition = StartLenWithOffset + (TransOutFile.GetPipeInputValue(ArrowPipeNum, TransientOutputFile.PipeInputDataEnum.pipeinputLenTotFeet, 0) - TransOutFile.GetPipeCumLengthToSeg(ArrowPipeNum, tmporentval)) * XUnits
                                        End If
                                    Else
                                        labelPosition = StartLenWithOffset + (PipeObj(PipeIndex).LengthTotalFeet - PipeObj(PipeIndex).LengthCumulative(tmporentval)) * XUnits
                                    End If
                                End If
                            Else
                                ' Uniform spacing is used here. For example, a start of 30.48, a
                                ' spacing of 100 and SegPtr 2 give 230.48.
                                labelPosition = StartLenWithOffset + SegPtr * AxPointIntervalAOTFF
                            End If
                        End If
                    End If

                    ' Every active buffer gets a value at the same x position, so all series share
                    ' the same point positions.
                    For Each Key As paramValEnum In [handles].Keys
                        Dim tempTuple As Tuple(Of Single, Single)

                        ' The boolean argument is the negation of AddScenarioText, so
                        ' single-scenario series pass True.
                        tempTuple = GetProfileParamValuePair(Key, CType(ParamInfo.ParameterID, transFilePipeEnum), Param_Offset, Param_Factor, ArrowPipeNum, PipeIndex, ArrowPipeNumAOTFF, tmporentval, PipeNumSegs, AddScenarioText = False, TimeStep)

                        Dim isSpecialCase As Boolean = False
                        'For pressure we will Check if we need to convert to absolute (Also there exists code for dianostic conditions in pressures, so it is better to use this function here rather than directly convert the pressures)
                        If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
                            If (ParamInfo.ParameterID = 11 Or ParamInfo.ParameterID = 12) Then isSpecialCase = True
                        Else
                            If (ParamInfo.ParameterID = 1 Or ParamInfo.ParameterID = 2) Then isSpecialCase = True
                        End If
                        If isSpecialCase = True Then
                            ' Absolute units need no change. For gauge units, the ambient pressure
                            ' comes from the output file for multi-scenario series and from the
                            ' model otherwise.
                            If Not IsPressAbsolute(ParamInfo.YUnits) Then
                                Dim AmbPressure As Single
                                Dim AmbPressurePosition As Single
                                If ComponentData.SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure Then
                                    If AddScenarioText Then
                                        AmbPressure = TransOutFile.GetPAmbientTransValue(0.0)
                                    Else
                                        AmbPressure = ComponentData.SystemData.PAmbientPSIA
                                    End If

                                Else
                                    If AddScenarioText Then
                                        AmbPressure = TransOutFile.GetPAmbientTransValue(AmbPressurePosition)
                                    Else
                                        AmbPressure = SolveMod.GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, AmbPressurePosition, 0)
                                    End If
                                End If

                                ' The pair is rebuilt with NaN as its second item, so only one
                                ' point is added at this x after the gauge conversion.
                                tempTuple = Tuple.Create(Of Single, Single)(Units_Mod.ConvertPressure(tempTuple.Item1, "psia", ParamInfo.YUnits, AmbPressure), Single.NaN)
                            End If
                        End If
                        [handles](Key).XData.Add(labelPosition)
                        [handles](Key).YData.Add(tempTuple.Item1)
                        ' A non-NaN second value adds a second point at the same x, which draws a
                        ' vertical step at that position.
                        If Not (Single.IsNaN(tempTuple.Item2)) Then
                            [handles](Key).XData.Add(labelPosition)
                            [handles](Key).YData.Add(tempTuple.Item2)
                        End If
                    Next
                    ' DataPoint counts x positions, not buffer entries. It is stored with each
                    ' junction label as the point index where the pipe ends.
                    DataPoint += 1
                Next

                If TimeStep = -1 And ScenarioIndex = ScenarioMgr.CurrentNumber Then
                    ' This starting label sits at x 0 and point 0 no matter what the path offset
                    ' is.
                    If JunctionLabels.Count = 0 Then 'always show starting label intially (DR # 2801)
                        Dim labelData1 As New JunctionLabelData(Instruction.ProfilePlotFlowPathByGroupName(GroupName).JctIndices(JctIndex), 0, 0, 0)
                        If (JunctionLabels.ContainsKey(labelData1.JctIndex)) Then
                        Else
                            JunctionLabels.Add(labelData1.JctIndex, labelData1)
                        End If
                    End If
                    ' The downstream junction of this pipe is labelled at the running length.
                    ' ContainsKey stops a junction from being added twice when the path revisits
                    ' it.
                    Dim labelData As New JunctionLabelData(Instruction.ProfilePlotFlowPathByGroupName(GroupName).JctIndices(JctIndex + 1), StartLenWithOffset, DataPoint, 0)
                    If (JunctionLabels.ContainsKey(labelData.JctIndex)) Then
                    Else
                        JunctionLabels.Add(labelData.JctIndex, labelData)
                    End If
                End If
                JctIndex += 1
            Next
        Else
            'Get max/min values
            If ([handles].ContainsKey(paramValEnum.paramValMax) Or [handles].ContainsKey(paramValEnum.paramValMax)) Then
                Dim MaxList As List(Of Dictionary(Of Single, Single)), MinList As List(Of Dictionary(Of Single, Single)), LineMaxList As List(Of Single), LineMinList As List(Of Single)
                ' The call fills one dictionary per pipe, mapping distance to value for the max
                ' and min envelopes. It also fills per-pipe reference values used to scale
                ' standard flow units.
                GetMaxMinAxPointValuesAtPipe(ParamInfo.ParameterID, Instruction.ProfilePlotFlowPathByGroupName(GroupName).PipeIndices, MaxList, MinList, LineMaxList, LineMinList)
                If ([handles].ContainsKey(paramValEnum.paramValMax)) Then
                    Dim usehandle As ProfileSeriesRawData = [handles](paramValEnum.paramValMax)
                    Dim PeakVal As Single = 0.0
                    Dim curclen As Single = 0.0
                    Dim lookupind As Integer = -1
                    For Each XYVals As Dictionary(Of Single, Single) In MaxList
                        ' curclen adds the last x key seen in the previous pipe, which is that
                        ' pipe's end. For example, keys 0, 50, 100 shift the next pipe by 100 *
                        ' XUnits. The path offset is not included here.
                        curclen += XUnits * PeakVal
                        PeakVal = 0.0
                        lookupind += 1
                        For Each xkey As Single In XYVals.Keys
                            Dim yval As Single = XYVals.Item(xkey)

                            ' Values at or below the GetSpecialOutputFlags(0, True) threshold
                            ' become NaN. NaN stays NaN through the offset and factor.
                            If yval <= GetSpecialOutputFlags(0, True) Then
                                yval = Single.NaN
                            Else
                                If ParamInfo.ParameterID = 11 Or ParamInfo.ParameterID = 12 Then
                                    yval = ArrowProfilePressureConversion(ParamInfo.YUnits, yval, AddScenarioText)
                                ElseIf (CType(ParamInfo.ParameterID, transFilePipeEnum) = 10) Then
                                    If (IsStdNormFlow(ParamInfo.YUnits)) Then
                                        If (IsStdMassFlowType(ParamInfo.YUnits)) Then
                                            yval = Convert_from_lbm_s(ParamInfo.YUnits, -1, LineMaxList(lookupind), LineMaxList(lookupind)) * yval
                                        Else
                                            yval = Convert_from_lbm_s(ParamInfo.YUnits, -1, LineMinList(lookupind), LineMinList(lookupind)) * yval
                                        End If
                                    End If
                                End If
                            End If
                            PeakVal = xkey
                            usehandle.XData.Add(xkey * XUnits + curclen)
                            usehandle.YData.Add(Param_Offset + Param_Factor * (yval))
                        Next
                    Next
                    usehandle = Nothing
                End If
                ' The min envelope is built the same way as the max, from MinList.
                If ([handles].ContainsKey(paramValEnum.paramValMin)) Then
                    Dim usehandle As ProfileSeriesRawData = [handles](paramValEnum.paramValMin)
                    Dim PeakVal As Single = 0.0
                    Dim curclen As Single = 0.0
                    Dim lookupind As Integer = -1
                    For Each XYVals As Dictionary(Of Single, Single) In MinList
                        curclen += XUnits * PeakVal
                        PeakVal = 0.0
                        lookupind += 1
                        For Each xkey As Single In XYVals.Keys
                            Dim yval As Single = XYVals.Item(xkey)
                            If (yval <= GetSpecialOutputFlags(0, True)) Then
                                yval = Single.NaN
                            Else
                                If ParamInfo.ParameterID = 11 Or ParamInfo.ParameterID = 12 Then
                                    yval = ArrowProfilePressureConversion(ParamInfo.YUnits, yval, AddScenarioText)
                                ElseIf (CType(ParamInfo.ParameterID, transFilePipeEnum) = 10) Then
                                    If (IsStdNormFlow(ParamInfo.YUnits)) Then
                                        If (IsStdMassFlowType(ParamInfo.YUnits)) Then
                                            yval = Convert_from_lbm_s(ParamInfo.YUnits, -1, LineMaxList(lookupind), LineMaxList(lookupind)) * yval
                                        Else
                                            yval = Convert_from_lbm_s(ParamInfo.YUnits, -1, LineMinList(lookupind), LineMinList(lookupind)) * yval
                                        End If
                                    End If
                                End If
                            End If
                            PeakVal = xkey
                            usehandle.XData.Add(xkey * XUnits + curclen)
                            usehandle.YData.Add(Param_Offset + Param_Factor * (yval))
                        Next
                    Next
                    usehandle = Nothing
                End If
            End If

            ' The steady-state buffer or the output-file animation buffer is filled from each
            ' axial point the output file holds. A solver animation buffer is not filled on this
            ' path, so its series has no points.
            For Each key As paramValEnum In [handles].Keys
                If key = paramValEnum.paramValSteadyState Or key = paramValEnum.paramValAnimateOutfile Then
                    Dim usehandle As ProfileSeriesRawData = [handles].Item(key)

                    For Each PipeIndex In Instruction.ProfilePlotFlowPathByGroupName(GroupName).PipeIndices
                        Dim ArrowPipeNumAOTFF = PipeObj(PipeIndex).Number
                        ArrowPipeNum = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, ArrowPipeNumAOTFF, 0)
                        ' A pipe missing from the output file ends the walk, but points already
                        ' gathered are kept.
                        If ArrowPipeNum = 0 Then Exit For
                        ' For standard or normal flow units, Param_Factor is replaced for each
                        ' pipe with the rate for that pipe's inlet flow. This overrides the factor
                        ' set at the top of the function.
                        If CType(ParamInfo.ParameterID, transFilePipeEnum) = 10 Then
                            If IsStdNormFlow(pressureUnits) Then
                                If IsStdMassFlowType(pressureUnits) Then
                                    Dim MassFlowAtInlet As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ArrowPipeNum, 177, 0, TimeStep, "None", True, 0)
                                    Param_Factor = Convert_from_lbm_s(pressureUnits, -1, MassFlowAtInlet, MassFlowAtInlet)
                                Else
                                    Dim VolumeFlowAtInlet As Single = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypePipe, ArrowPipeNum, 178, 0, TimeStep, "None", True, 0)
                                    Param_Factor = Convert_from_lbm_s(pressureUnits, -1, VolumeFlowAtInlet, VolumeFlowAtInlet)
                                End If
                            End If
                        End If
                        Dim PipeLen_ft_AOTF = XUnits * TransOutFile.GetPipeInputValue(ArrowPipeNum, TransientOutputFile.PipeInputDataEnum.pipeinputLenTotFeet, 0)

                        ' The axial point count minus one is the last point index. It is also used
                        ' to mirror indices for reversed pipes.
                        Dim MaxNumAxPts As Integer = TransOutFile.GetNumAxPointsForPipe(ArrowPipeNum, 0, TimeStep) - 1
                        Dim OrentVal As Integer = FindPipeEndpoint(PipeIndex, Instruction.ProfilePlotFlowPathByGroupName(GroupName).JctIndices(JctIndex))
                        For SegPtr = 0 To MaxNumAxPts
                            ' The axial x position is read in axis units, so it is added to the
                            ' running length without scaling.
                            Dim AxPointVal As Single = TransOutFile.GetAxPointSingleValue(PipeInternalParameters.PIPE_INTERNAL_X, _
                                                                ArrowPipeNum, _
                                                                SegPtr, _
                                                                0.0, _
                                                                TimeStep, _
                                                                ParamInfo.XUnits, _
                                                                False)
                            Dim tmporentval As Integer
                            If (OrentVal = 1) Then
                                tmporentval = SegPtr
                            Else
                                tmporentval = MaxNumAxPts - SegPtr
                            End If

                            ' The last point snaps to the full pipe length, which keeps the next
                            ' pipe's start exact even if the last axial x differs.
                            If SegPtr = MaxNumAxPts Then
                                StartLenWithOffset += PipeLen_ft_AOTF
                                labelPosition = StartLenWithOffset
                            Else
                                labelPosition = AxPointVal + StartLenWithOffset
                            End If
                            Dim tempTuple As Tuple(Of Single, Single) = GetProfileParamValuePair(key, CType(ParamInfo.ParameterID, transFilePipeEnum), Param_Offset, Param_Factor, ArrowPipeNum, PipeIndex, ArrowPipeNumAOTFF, tmporentval, MaxNumAxPts, AddScenarioText = False, TimeStep)

                            ' Each non-NaN value in the pair is converted from absolute to gauge
                            ' pressure on its own.
                            If Not (Single.IsNaN(tempTuple.Item1)) Then
                                If ParamInfo.ParameterID = 11 Or ParamInfo.ParameterID = 12 Then
                                    tempTuple = Tuple.Create(Of Single, Single)(ArrowProfilePressureConversion(ParamInfo.YUnits, tempTuple.Item1, AddScenarioText), tempTuple.Item2)
                                End If
                            End If
                            If Not (Single.IsNaN(tempTuple.Item2)) Then
                                If ParamInfo.ParameterID = 11 Or ParamInfo.ParameterID = 12 Then
                                    tempTuple = Tuple.Create(Of Single, Single)(tempTuple.Item1, ArrowProfilePressureConversion(ParamInfo.YUnits, tempTuple.Item2, AddScenarioText))
                                End If
                            End If
                            usehandle.XData.Add(labelPosition)
                            usehandle.YData.Add(tempTuple.Item1)
                            If Not (Single.IsNaN(tempTuple.Item2)) Then
                                usehandle.XData.Add(labelPosition)
                                usehandle.YData.Add(tempTuple.Item2)

                            End If
                            DataPoint += 1
                        Next
                        ' Junction labels follow the same rules as in the segment-based path,
                        ' using the running length and point count at the end of each pipe.
                        If TimeStep = -1 And ScenarioIndex = ScenarioMgr.CurrentNumber Then
                            If JunctionLabels.Count = 0 Then 'always show starting label intially (DR # 2801)
                                Dim labelData1 As New JunctionLabelData(Instruction.ProfilePlotFlowPathByGroupName(GroupName).JctIndices(JctIndex), 0, 0, 0)
                                If (JunctionLabels.ContainsKey(labelData1.JctIndex)) Then
                                Else
                                    JunctionLabels.Add(labelData1.JctIndex, labelData1)
                                End If
                            End If
                            Dim labelData As New JunctionLabelData(Instruction.ProfilePlotFlowPathByGroupName(GroupName).JctIndices(JctIndex + 1), StartLenWithOffset, DataPoint, 0)
                            If (JunctionLabels.ContainsKey(labelData.JctIndex)) Then
                            Else
                                JunctionLabels.Add(labelData.JctIndex, labelData)
                            End If
                        End If
                        JctIndex += 1
                    Next
                    usehandle = Nothing
                End If
            Next
        End If
        ' For example, scenario "Base", parameter "Pressure" and group "A" give "Base - Max
        ' Pressure - A". Without scenario text the name is "Max Pressure - A".
        Dim scenarioName As String = ""
        If AddScenarioText Then
            scenarioName = ComponentData.ScenarioMgr.Scenario(ScenarioIndex).Name & " - "
        End If
        Dim groupNameText As String = ""
        If GroupName <> "" Then groupNameText = " - " & GroupName
        If TimeStep = -1 Then
            ' Max and min series are always added to the list. ShowMax and ShowMin only set
            ' whether each one is plotted.
            Dim MaxSeries As New AFTSeries(scenarioName & "Max " & ParamInfo.ParameterName & groupNameText, _
                 [handles].Item(paramValEnum.paramValMax).XData, _
                 [handles].Item(paramValEnum.paramValMax).YData, _
                 ParamInfo, _
                 GraphTypeEnum.Profile, _
                 YAxisNum)
            If Not ParamInfo.ShowMax Then MaxSeries.PlotSeries = False
            ReturnSeries.Add(MaxSeries)

            Dim MinSeries As New AFTSeries(scenarioName & "Min " & ParamInfo.ParameterName & groupNameText, _
                 [handles].Item(paramValEnum.paramValMin).XData, _
                 [handles].Item(paramValEnum.paramValMin).YData, _
                 ParamInfo, _
                GraphTypeEnum.Profile, _
                YAxisNum)
            If Not ParamInfo.ShowMin Then MinSeries.PlotSeries = False
            ReturnSeries.Add(MinSeries)

            ' For a steady analysis in app 1 or 6, the steady series is added even when
            ' ShowSteadyState is off. Its name then drops the localized "Steady-State" prefix.
            Dim SteadyStateParam As Boolean = (GetAppNumber() = 1 Or GetAppNumber() = 6) And FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady
            Dim SSToggle As Boolean = False
            If (ParamInfo.ShowSteadyState OrElse SteadyStateParam) Then
                If Not SSToggle OrElse Instruction.AnimateMode = AFTGraphInstruction_Standard.AnimationMode.None Then
                    Dim SSSeries As New AFTSeries(scenarioName & If(SteadyStateParam = False And SSToggle = False, LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Steady-State", "", "", "", "", "", "") & " ", "") & ParamInfo.ParameterName & groupNameText, [handles].Item(paramValEnum.paramValSteadyState).XData, [handles].Item(paramValEnum.paramValSteadyState).YData, ParamInfo, GraphTypeEnum.Profile, YAxisNum)
                    ReturnSeries.Add(SSSeries)
                End If
            End If
        Else
            ' An animation frame yields one series named like the plain parameter. Any other
            ' animate mode returns an empty list.
            If Instruction.AnimateMode = AFTGraphInstruction_Standard.AnimationMode.Output Then
                Dim AnimOutSeries As New AFTSeries(scenarioName & ParamInfo.ParameterName & groupNameText, _
                        [handles].Item(paramValEnum.paramValAnimateOutfile).XData, _
                        [handles].Item(paramValEnum.paramValAnimateOutfile).YData, _
                        ParamInfo, _
                        GraphTypeEnum.Profile, _
                        YAxisNum)
                ReturnSeries.Add(AnimOutSeries)
            ElseIf Instruction.AnimateMode = AFTGraphInstruction_Standard.AnimationMode.Solver Then
                Dim AnimSolSeries As New AFTSeries(scenarioName & ParamInfo.ParameterName & groupNameText, _
                             [handles].Item(paramValEnum.paramValAnimateSolver).XData, _
                             [handles].Item(paramValEnum.paramValAnimateSolver).YData, _
                             ParamInfo, _
                             GraphTypeEnum.Profile, _
                             YAxisNum)

                ReturnSeries.Add(AnimSolSeries)
            End If
        End If
        Return ReturnSeries
    End Function
    ''' <summary>
    ''' Converts a value in psia to PressureUnits, using ambient pressure only when those units are
    ''' gauge. Callers pass AddScenarioText as isMultiScenario.
    ''' </summary>
    Private Function ArrowProfilePressureConversion(PressureUnits As String, ValueIn As Single, isMultiScenario As Boolean) As Single
        If Not IsPressAbsolute(PressureUnits) Then
            Dim AmbPressure As Single
            If ComponentData.SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure Then
                ' Multi-scenario series read the ambient pressure from the output file at position
                ' 0. Otherwise the model's value is used: the constant value, or the ambient
                ' pressure from the solver at position 0.
                If isMultiScenario Then
                    AmbPressure = TransOutFile.GetPAmbientTransValue(0.0)
                Else
                    AmbPressure = ComponentData.SystemData.PAmbientPSIA
                End If
            Else
                If isMultiScenario Then
                    AmbPressure = TransOutFile.GetPAmbientTransValue(0.0)
                Else
                    AmbPressure = SolveMod.GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, 0.0, 0)
                End If
            End If
            ArrowProfilePressureConversion = Units_Mod.ConvertPressure(ValueIn, "psia", PressureUnits, AmbPressure)
        Else
            ' Absolute units return the input unchanged.
            ArrowProfilePressureConversion = ValueIn
        End If
    End Function
End Module

#End If
