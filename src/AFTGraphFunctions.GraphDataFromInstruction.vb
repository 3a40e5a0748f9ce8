' Turns a graph instruction into the list of graph data objects the graph form plots. The main
' builder takes one of two routes. Standard graphs get one data object per selected parameter,
' with series for each scenario, linked parameters, design alerts and optional animation frames.
' Pump-vs-system and slurry system curves get a single data object assembled from curve builders.
' The helpers dispatch series building by graph type, decide whether a linked parameter shares the
' first Y axis, and check profile paths against the output stations each pipe has.
Imports System.Numerics
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Security.Cryptography
Imports DevExpress.XtraCharts
Imports DevExpress.XtraVerticalGrid.Rows


Partial Module AFTGraphFunctions

    ''' <summary>
    ''' Worked out once when the module is initialised: app numbers 1 and 9 get "Pump", every other
    ''' app gets "Compressor/Fan".
    ''' </summary>
    Private PumpTypeText As String = If(GetAppNumber() = 1 Or GetAppNumber() = 9, "Pump", "Compressor/Fan")
    Private DesignAlertNamePlotted As New List(Of String)
    Private JunctionLabels As Hashtable
    Private DensityForCompressor As New RawDataSet


#Region "Build Data Object from Instruction"

    ''' <summary>
    ''' Returns the built data objects. A parameter whose data object has no series is dropped, and
    ''' a failing parameter is logged and skipped, so the result can be shorter than the parameter
    ''' list or empty. Scenario setup on the graph form depends on the graph type. Only Profile
    ''' graphs pass the animation flag on.
    ''' </summary>
    Public Function BuildRENVEVIAGraphDataFromInstruction(ByVal Instruction As AFTGraphInstruction) As List(Of AFTGraphData)
        Dim Result As New List(Of AFTGraphData)
        Dim IsAnimated As Boolean = False
        If TypeOf Instruction Is AFTGraphInstruction_Standard Then IsAnimated = CType(Instruction, AFTGraphInstruction_Standard).AnimateMode
        Select Case Instruction.GraphType
            Case GraphTypeEnum.TransientPipe, GraphTypeEnum.TransientJct
                FORMGraphData.SetupScenarios(False, True, False)
            Case GraphTypeEnum.Forces
                FORMGraphData.SetupScenarios(False, False, False)
            Case GraphTypeEnum.Profile
                FORMGraphData.SetupScenarios(False, False, IsAnimated)
        End Select
        Dim MainTitleAndAxesTitles = GetGraphMainTitleAndAxesTitles(Instruction)

        ' Every graph type other than the two system-curve types is handled as a standard
        ' instruction here. The assignment below relies on that.
        If Not Instruction.GraphType = GraphTypeEnum.PumpVsSystemCurve And Not Instruction.GraphType = GraphTypeEnum.SlurrySystemCurve Then
            Dim StandardInstruction As AFTGraphInstruction_Standard = Instruction
            ' Changes the instruction itself: the current scenario gets a time-step range in
            ' seconds if it has none yet, so it is always among the scenarios plotted.
            If Not StandardInstruction.TimeStepRangeByScenario.ContainsKey(ScenarioMgr.CurrentNumber) Then StandardInstruction.TimeStepRangeByScenario.Add(ScenarioMgr.CurrentNumber, FORMGraphData.GetTimeStepRangeForScenario(ScenarioMgr.CurrentNumber, "seconds", True))
            For Each Param In StandardInstruction.Parameters
                ' This list is shared module state, so it is emptied at the start of each
                ' parameter. Otherwise entries from the previous parameter would carry over.
                DesignAlertNamePlotted.Clear()
                Dim NewGraphData As AFTGraphData
                ' Any animation mode other than None needs the animated subclass, because it keeps
                ' per-time-step series as well as the static ones.
                If StandardInstruction.AnimateMode = AFTGraphInstruction_Standard.AnimationMode.None Then
                    NewGraphData = New AFTGraphData
                Else
                    NewGraphData = New RENVEVIAAnimatedGraphData
                End If
                Try
                    'get series for each scenario
                    For Each ScenarioKey In StandardInstruction.TimeStepRangeByScenario.Keys
                        ' Ignore the scenario if the Frm_Graph's ScenarioIDXsExisting does not contain the scenario key
                        If Not FORMGraph.ScenarioIDXsExisting.Contains(ScenarioKey) Then Continue For

                        ' Only one output file may be open at a time, so the memory-saver files
                        ' are closed before this scenario's transient output file is opened. That
                        ' file is closed again once all its series are read.
                        CloseMSOutputFiles() ' The output files are open in Memory Saver Mode, one at a time; close them first

                        TransOutFile.OpenFile(False, ScenarioKey, False, False)
                        ' Scenario text is added to series names whenever the range dictionary
                        ' holds more than one scenario. Scenarios that the graph form will skip
                        ' still count toward that check.
                        NewGraphData.Series.AddRange(GetAllStandardGraphSeriesForScenario(Instruction, Param, ScenarioKey, 1, (StandardInstruction.TimeStepRangeByScenario.Keys.Count > 1)))
                        For Each LinkedParam In Param.LinkedParameters
                            ' A linked parameter goes on axis 1 when CombineAxes says both
                            ' quantities can share it, and on axis 2 otherwise. Example: on a
                            ' TransientPipe graph, flow rate linked to suction pressure gives axis
                            ' 1.
                            Dim YAxisNum As Integer = If(CombineAxes(Instruction, Param.ParameterID, LinkedParam.ParameterID), 1, 2)

                            NewGraphData.Series.AddRange(GetAllStandardGraphSeriesForScenario(Instruction, LinkedParam, ScenarioKey, YAxisNum, (StandardInstruction.TimeStepRangeByScenario.Keys.Count > 1)))
                        Next
                        TransOutFile.CloseFile(False)
                    Next

                    ' Design alerts are drawn against the X values of the first series that has
                    ' any. If every series has empty X data, the X data passed on stays Nothing.
                    If Param.ShowDesignAlerts AndAlso NewGraphData.Series.Count > 0 Then
                        'use the first series's XData as the DesignAlert X data
                        Dim DA_X_Data As List(Of Single)
                        For Each S In NewGraphData.Series
                            If S.XData.Count > 0 Then
                                DA_X_Data = S.XData
                                Exit For
                            End If
                        Next
                        If Instruction.GraphType = GraphTypeEnum.Profile Then
                            ' Profile graphs get a separate set of alert series for each flow-path
                            ' group. Other graph types pass an empty group name.
                            For Each Group_Fp_Name In StandardInstruction.ProfilePlotFlowPathByGroupName.Keys
                                NewGraphData.Series.AddRange(BuildAllDesignAlertSeriesForParam(Instruction, Param, DA_X_Data, 1, Group_Fp_Name))
                                For Each LinkedParam In Param.LinkedParameters
                                    NewGraphData.Series.AddRange(BuildAllDesignAlertSeriesForParam(Instruction, LinkedParam, DA_X_Data, 2, Group_Fp_Name))
                                Next
                            Next
                        Else
                            NewGraphData.Series.AddRange(BuildAllDesignAlertSeriesForParam(Instruction, Param, DA_X_Data, 1, ""))
                            For Each LinkedParam In Param.LinkedParameters
                                NewGraphData.Series.AddRange(BuildAllDesignAlertSeriesForParam(Instruction, LinkedParam, DA_X_Data, 2, ""))
                            Next
                        End If
                    End If
                    NewGraphData.GraphInstruction = Instruction
                    NewGraphData.FormatIndex = Param.FormatIndex
                    ' This is the module-level table itself, not a copy, so every data object
                    ' built in this call shares it.
                    NewGraphData.JunctionLabelInfo = JunctionLabels

                    'set animated series stuff
                    If TypeOf NewGraphData Is RENVEVIAAnimatedGraphData Then
                        Dim AnimGraph As RENVEVIAAnimatedGraphData = CType(NewGraphData, RENVEVIAAnimatedGraphData)
                        ' Everything built so far, including the design-alert series, becomes the
                        ' static layer. Frame 0 is filled separately below.
                        AnimGraph.StaticSeries.AddRange(AnimGraph.Series)
                        AnimGraph.ParameterInfo = Param
                        For Each scenKey In StandardInstruction.TimeStepRangeByScenario.Keys
                            ' Ignore the scenario if the Frm_Graph's ScenarioIDXsExisting does not contain the scenario key
                            If Not FORMGraph.ScenarioIDXsExisting.Contains(scenKey) Then Continue For
                            ' Frame 0 is created once and shared: each plotted scenario appends
                            ' its series to the same list, tagged with its scenario index.
                            If Not AnimGraph.SeriesByTimestep.ContainsKey(0) Then AnimGraph.SeriesByTimestep.Add(0, New List(Of AFTSeries))
                            Dim TempSeries As New List(Of AFTSeries)
                            TempSeries.AddRange(BuildProfileSeriesForScenarioAtTimeStep(NewGraphData, scenKey, 0, True))
                            For Each S In TempSeries
                                S.ScenarioIndex = scenKey
                            Next

                            AnimGraph.SeriesByTimestep(0).AddRange(TempSeries)
                        Next

                    End If

                    NewGraphData.Title = MainTitleAndAxesTitles.Item1
                    NewGraphData.XTitle = MainTitleAndAxesTitles.Item2
                    ' The first Y title is the parameter name, followed by its display unit in
                    ' parentheses when the parameter has units.
                    NewGraphData.YTitles.Add(Param.ParameterName & If(UnitsExist(Param.YUnits), " " & AddParen(GetCustomDisplayUnit(Param.YUnitFamily, Param.YUnits), False), ""))
                    For Each LinkedParam In Param.LinkedParameters
                        Dim axisIndex = If(CombineAxes(Instruction, Param.ParameterID, LinkedParam.ParameterID), 1, 2)

                        If axisIndex = 2 Then
                            NewGraphData.YTitles.Add(LinkedParam.ParameterName & If(UnitsExist(LinkedParam.YUnits), " " & AddParen(GetCustomDisplayUnit(LinkedParam.YUnitFamily, LinkedParam.YUnits), False), ""))
                        Else
                            ' When a linked parameter shares axis 1, the first title is rewritten
                            ' as "Parent/Linked (parent units)". With several such linked
                            ' parameters, each rewrite replaces the previous one, so only the last
                            ' linked name shows.
                            NewGraphData.YTitles(0) = Param.ParameterName & "/" & LinkedParam.ParameterName & If(UnitsExist(Param.YUnits), " " & AddParen(GetCustomDisplayUnit(Param.YUnitFamily, Param.YUnits), False), "")
                        End If
                    Next
                    ' A count of zero converts to False, so a parameter that produced no series
                    ' adds nothing to the result.
                    If NewGraphData.Series.Count Then
                        Result.Add(NewGraphData)
                    End If
                Catch ex As Exception
                    WriteLog(ex)
                End Try
            Next
        Else  ' pump vs system or slurry system curve
            ' The flag stays raised while the system-curve solver work below runs. It is cleared
            ' again after the try block, whether or not the build succeeded.
            FORMGraph.RunningSolverForSystemCurve = True 'this controls the Running Solver message on the graphics screen
            Dim NewGraphData As New AFTGraphData
            Dim SystemInstruction As AFTGraphInstruction_PumpvSystem = Instruction
            Dim AnnoFrm As Cancel_Form = New Cancel_Form()
            Try
                ' Only display this if there's no ongoing run
                If Not AnyGraphAnnotationsGenerating() Then
                    AnnoFrm.ShowGenericMessage(AFTAppName, "Plotting Graph Annotation. Please Wait...", False)
                    AnnoFrm.Show()
                End If

                If Not Instruction.GraphType = GraphTypeEnum.SlurrySystemCurve Then
                    ' The composite curve set is taken out of the per-pump dictionary before any
                    ' curves are built. It is put back under tag 99999999 once they are built, so
                    ' the loop over pump tags sees only individual pump sets.
                    Dim ExtraPumpCombinedCrvSet As AFTGraphInstruction_PumpvSystem.PumpSystemCurveSeriesSet = SystemInstruction.GetCompositeCurveSetAndDetach()

                    If SystemInstruction.PumpSysCurveType <> AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.InterstageBleed Then
                        If SystemInstruction.PumpCurveSetByTag.Count = 1 Then

                            Dim PumpNum As Integer = SystemInstruction.GetFirstCurveSetPumpTag
                            NewGraphData.Series.AddRange(BuildPvSSeries_SinglePump_SystemCurve(Instruction, PumpNum))
                            NewGraphData.Series.AddRange(BuildPvSSeries_SinglePump_PumpCurve(Instruction, PumpNum))
                            If SystemInstruction.ShowEfficiencyCurves Then NewGraphData.Series.AddRange(BuildPvSSeries_SinglePump_PumpEfficiencyCurve(SystemInstruction, PumpNum))

                        Else
                            ' Without a composite set, neither the individual corrected curves nor
                            ' the individual catalog curves are requested.
                            Dim ShowIndividualCorrected As Boolean = If(ExtraPumpCombinedCrvSet Is Nothing, False, ExtraPumpCombinedCrvSet.ShowCorrected)
                            Dim ShowIndividualCatalog As Boolean = If(ExtraPumpCombinedCrvSet Is Nothing, False, ExtraPumpCombinedCrvSet.ShowCatalog Or ExtraPumpCombinedCrvSet.ShowCurve)
                            NewGraphData.Series.AddRange(BuildPvSSeries_MultiPump_SystemCurve(Instruction, ShowIndividualCorrected))  'NOTE: moved here b/c of excess vessels being plotted for Pump 1 and 3 sets
                            NewGraphData.Series.AddRange(BuildPvSSeries_MultiPump_CompositePumpCurve(Instruction, ShowIndividualCatalog, ShowIndividualCorrected))
                            For Each PumpNum In SystemInstruction.PumpCurveSetByTag.Keys
                                NewGraphData.Series.AddRange(BuildPvSSeries_SinglePump_PumpCurve(Instruction, PumpNum))
                            Next
                            If SystemInstruction.ShowEfficiencyCurves Then NewGraphData.Series.AddRange(BuildPvSSeries_MultiPump_EfficiencyCurve(SystemInstruction))
                        End If
                    Else
                        ' Interstage bleed is a special combination of the single and multiple pump cases
                        NewGraphData.Series.AddRange(BuildPvSSeries_Interstage_AllCurves(SystemInstruction))
                    End If
                    If ExtraPumpCombinedCrvSet IsNot Nothing Then SystemInstruction.PumpCurveSetByTag.Add(99999999, ExtraPumpCombinedCrvSet)
                ElseIf SSLEnabled And FORMMDI.SlurryModulesAccess = slurrymodulesAccessEnum.slurrymodulesSettling Then
                    NewGraphData.Series.AddRange(BuildPvSSeries_Slurry_AllCurves(SystemInstruction))
                End If

                NewGraphData.GraphInstruction = SystemInstruction

                NewGraphData.Title = MainTitleAndAxesTitles.Item1
                NewGraphData.XTitle = MainTitleAndAxesTitles.Item2
                NewGraphData.YTitles.Add(MainTitleAndAxesTitles.Item3)
                ' A second Y title for efficiency in percent is added only when efficiency curves
                ' are shown, to match the extra efficiency series.
                If SystemInstruction.ShowEfficiencyCurves Then NewGraphData.YTitles.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Efficiency " & AddParen(GetCustomDisplayUnit("Percent"), False), "", "", "", "", "", ""))
                Result.Add(NewGraphData)
            Catch ex As Exception
                WriteLog(ex)
                AnnoFrm.Close()
            End Try
            FORMGraph.RunningSolverForSystemCurve = False 'this controls the Running Solver message on the graphics screen
            AnnoFrm.Close()
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Returns True for Profile graphs in Output animation mode. In other modes it returns True
    ''' only for a non-steady analysis where the parameter, or any of its linked parameters, has ID
    ''' 1 to 4 and the parent's ShowSteadyState flag is set. The parent's flag is used even for
    ''' linked parameters. Non-profile graphs always give False.
    ''' </summary>
    Private Function ParamRequiresAllStations(ByVal Instruction As AFTGraphInstruction, ByVal Param As AFTGraphParameterInfo) As Boolean
        Dim StandardInstruction As AFTGraphInstruction_Standard = Instruction
        If Instruction.GraphType = GraphTypeEnum.Profile Then
            If StandardInstruction.AnimateMode = AFTGraphInstruction_Standard.AnimationMode.Output Then
                If StandardInstruction.AnimateMode <> AFTGraphInstruction_Standard.AnimationMode.Solver Then Return True
            Else
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                    Return False
                Else
                    If Param.ParameterID = 2 Or Param.ParameterID = 1 Or Param.ParameterID = 3 Or Param.ParameterID = 4 Then
                        If Param.ShowSteadyState Then Return True
                    End If

                    For Each LinkedParam In Param.LinkedParameters
                        If LinkedParam.ParameterID = 2 Or LinkedParam.ParameterID = 1 Or LinkedParam.ParameterID = 3 Or LinkedParam.ParameterID = 4 Then
                            If Param.ShowSteadyState Then Return True
                        End If
                    Next
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Checks every pipe in every flow-path group. The first pipe that fails removes the scenario
    ''' from the graph form's list of existing scenarios and records a user message. Because the
    ''' builder skips scenarios missing from that list, this keeps the scenario out of later
    ''' plotting. The function returns True only if every pipe passes.
    ''' </summary>
    Private Function PathSatisfiesAllStations(ByVal StandardInstruction As AFTGraphInstruction_Standard, ByVal ScenarioIndex As Integer) As Boolean
        For Each PathName In StandardInstruction.ProfilePlotFlowPathByGroupName.Keys
            For Each PipeIndex As Integer In StandardInstruction.ProfilePlotFlowPathByGroupName(PathName).PipeIndices
                ' Turns the pipe's number into its index in the output file, so the pipe's output
                ' type can be read from there.
                Dim TransOutIndex As Integer = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeObj(PipeIndex).Number, 0)
                ' In Output animation mode, every pipe must have segment output.
                If TransOutFile.PipeTransWHOutType(TransOutIndex) <> PipeOutputTypeEnum.pipeOutputSegment And StandardInstruction.AnimateMode = AFTGraphInstruction_Standard.AnimationMode.Output Then
                    FORMGraph.ScenarioIDXsExisting.Remove(ScenarioIndex)
                    FORMGraph.ErrorMessages.Add("The path for scenario " & ScenarioMgr.Scenario(ScenarioIndex).Name & " cannot be plotted because at least one selected pipe has incomplete Output File information." & vbNewLine &
                        "To change the Output Stations for these pipes, go to Analysis Setup -> Pipe Sectioning and Output -> Output Pipe Stations.")
                    Return False
                End If
                ' App 9 also accepts all-nodes output. Any other output type is accepted only when
                ' the scenario is the current one and the pipe has exactly one length segment.
                If GetAppNumber() = 9 AndAlso TransOutFile.PipeTransWHOutType(TransOutIndex) <> PipeOutputTypeEnum.pipeOutputSegment AndAlso TransOutFile.PipeTransWHOutType(TransOutIndex) <> PipeOutputTypeEnum.pipeAllNodes Then
                    If ScenarioMgr.CurrentNumber <> ScenarioIndex OrElse PipeObj(PipeIndex).NumLengthSegments <> 1 Then
                        FORMGraph.ScenarioIDXsExisting.Remove(ScenarioIndex)
                        FORMGraph.ErrorMessages.Add("The path for scenario " & ScenarioMgr.Scenario(ScenarioIndex).Name & " cannot be plotted because at least one selected pipe has incomplete Output File information." & vbNewLine &
                                    "To change the Output Stations for these pipes, go to Analysis Setup -> Pipe Sectioning and Output -> Output Pipe Stations.")
                        Return False
                    End If
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Hands series building to the builder for the instruction's graph type. Profile graphs get
    ''' one call per flow-path group, with -1 as the last argument. A graph type without a case here
    ''' returns an empty list. Every returned series is then stamped with the scenario index.
    ''' </summary>
    Public Function GetAllStandardGraphSeriesForScenario(ByVal Instruction As AFTGraphInstruction_Standard, ByVal ParamInfo As AFTGraphParameterInfo, ByVal ScenarioIndex As Integer, ByVal YAxisNum As Integer, ByVal AddScenarioText As Boolean) As List(Of AFTSeries)
        Dim Result As New List(Of AFTSeries)
        Select Case Instruction.GraphType
            Case GraphTypeEnum.TransientPipe
                Result.AddRange(BuildAllTransientPipeSeriesForScenario(Instruction, ParamInfo, ScenarioIndex, YAxisNum, AddScenarioText))
            Case GraphTypeEnum.TransientJct
                Result.AddRange(BuildAllTransientJunctionSeriesForScenario(Instruction, ParamInfo, ScenarioIndex, YAxisNum, AddScenarioText))
            Case GraphTypeEnum.Profile
                For Each fp_name In Instruction.ProfilePlotFlowPathByGroupName.Keys
                    Result.AddRange(BuildAllProfileSeriesForScenario(Instruction, ParamInfo, ScenarioIndex, YAxisNum, AddScenarioText, fp_name, -1))
                Next
            Case GraphTypeEnum.Forces
                Result.AddRange(BuildAllForceSeriesForScenario(Instruction, ParamInfo, ScenarioIndex, YAxisNum, AddScenarioText))
            Case GraphTypeEnum.TransientXTS
                Result.AddRange(BuildAllTransientXTSSeriesForScenario(Instruction, ParamInfo, ScenarioIndex, YAxisNum, AddScenarioText))
        End Select
        For Each s In Result
            s.ScenarioIndex = ScenarioIndex
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Returns True when a linked parameter can share the parent's Y axis. That happens only when
    ''' both IDs are among flow rate, suction pressure and discharge pressure. It applies on
    ''' TransientPipe graphs, and on Profile graphs for app 9 in a transient waterhammer analysis.
    ''' Any other case returns False.
    ''' </summary>
    Private Function CombineAxes(ByVal Instruction As AFTGraphInstruction_Standard, ByVal ParentParamID As Integer, ByVal LinkParamID As Integer) As Boolean
        Dim TwoYParams As New List(Of Integer)
        If Instruction.GraphType = GraphTypeEnum.TransientPipe Then
            TwoYParams.AddRange({Enums.VariableTypeEnum.vPipeFlowRate, Enums.VariableTypeEnum.vPipeSuctionPressure, Enums.VariableTypeEnum.vPipeDischargePressure})
            Return TwoYParams.Contains(ParentParamID) And TwoYParams.Contains(LinkParamID)

        ElseIf Instruction.GraphType = GraphTypeEnum.Profile Then
            ' Because And binds before Or, app 1 returns False whatever the analysis type. App 9
            ' returns False here only for a steady analysis.
            If GetAppNumber() = 1 Or GetAppNumber() = 9 And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                Return False ' Steady state only, no transient
            End If
            If GetAppNumber() = 9 And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                TwoYParams.AddRange({Enums.VariableTypeEnum.vPipeFlowRate, Enums.VariableTypeEnum.vPipeSuctionPressure, Enums.VariableTypeEnum.vPipeDischargePressure})
                Return TwoYParams.Contains(ParentParamID) And TwoYParams.Contains(LinkParamID)
            End If

        End If
        Return False
    End Function


#End Region

End Module
