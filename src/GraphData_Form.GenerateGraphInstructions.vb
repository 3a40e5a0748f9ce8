Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    '   Build instructions based on static lists that are preselected by the User
    '      and do not change. 
    '   Public so can be called more easily, however can also be called in form via frmGraphData.Build*

#Region "Generate Instructions"
    ''' <summary>
    ''' Builds a transient pipe graph request. It takes the pipe and station pairs from the sections
    ''' list, the scenarios (the current one or the user's selection), each scenario's time step
    ''' range in the chosen X units, and the parameters from the tree.
    ''' </summary>
    Public Function BuildTransientPipeGraphInstruction() As AFTGraphFunctions.AFTGraphInstruction_Standard

        Dim GI_local As New AFTGraphFunctions.AFTGraphInstruction_Standard
        GI_local.GraphType = GraphTypeEnum.TransientPipe

        'build pipe and stationlists

        For idx = 0 To lst_TransientPipeSections.Items.Count - 1
            Dim temptext As String = FindTextBeforeTabRemoveP(lst_TransientPipeSections.Items(idx).name)
            Dim temptag As Integer
            temptag = CInteger(temptext, False)
            Dim pipeidx = PipeIndexFromTag(temptag)
            Dim stationIdx As Integer = lst_TransientPipeSections.Items(idx).value
            ' One pipe can carry several stations, so they are gathered under one pipe index key.
            If Not GI_local.PipeStationsByIndex.ContainsKey(pipeidx) Then
                GI_local.PipeStationsByIndex.Add(pipeidx, New List(Of Integer))
            End If
            GI_local.PipeStationsByIndex(pipeidx).Add(stationIdx)
        Next

        'Scenarios
        If lbl_TransientPipeScenarios.Text = "Current Only" Then
            ' Option Compare Text makes this label match case-insensitive.
            GI_local.TimeStepRangeByScenario.Add(ComponentData.ScenarioMgr.CurrentNumber, New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
        Else
            'User selected scenarios
            For idx = 0 To ScenarioIDXsSelected(FormUsageType).Count - 1
                ' Selected scenario numbers above NumScenarios are skipped, for example scenarios
                ' deleted since they were selected.
                If ComponentData.ScenarioMgr.NumScenarios < ScenarioIDXsSelected(FormUsageType)(idx) Then Continue For

                ' Add throws if the same scenario number is selected twice.
                GI_local.TimeStepRangeByScenario.Add(ScenarioIDXsSelected(FormUsageType)(idx), New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
            Next
        End If
        Dim ScenarioTimeRange = New Dictionary(Of Integer, AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
        For Each scen In GI_local.TimeStepRangeByScenario.Keys
            ' A new dictionary is filled rather than values being set while iterating Keys. On
            ' .NET Framework, setting a value for an existing key during enumeration throws
            ' InvalidOperationException.
            ScenarioTimeRange.Add(scen, GetTimeStepRangeForScenario(scen, cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText(), False))
        Next
        GI_local.TimeStepRangeByScenario = ScenarioTimeRange

        'Parameters
        tvw_TransientPipeParameters.AddParametersToGraphInstruction(GI_local, cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText, 24)

        Return GI_local

    End Function
    ''' <summary>
    ''' Builds a transient junction graph request from the junction list, with the same scenario and
    ''' time range handling as the pipe graph.
    ''' </summary>
    Public Function BuildTransientJunctionGraphInstruction() As AFTGraphFunctions.AFTGraphInstruction_Standard

        Dim GI_local As New AFTGraphFunctions.AFTGraphInstruction_Standard
        GI_local.GraphType = GraphTypeEnum.TransientJct

        'Jcts
        For idx = 0 To lst_TransientJunctions.Items.Count - 1
            Dim temptag As Integer = lst_TransientJunctions.Items(idx).value
            Dim JctIdx = JctIndexFromTag(temptag)
            ' A junction listed more than once is added only once.
            If Not GI_local.JctIndices.Contains(JctIdx) Then GI_local.JctIndices.Add(JctIdx)
        Next

        'Scenarios
        If lbl_TransientJunctionsScenario.Text = "Current Only" Then
            GI_local.TimeStepRangeByScenario.Add(ComponentData.ScenarioMgr.CurrentNumber, New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
        Else
            'User selected scenarios
            For idx = 0 To ScenarioIDXsSelected(FormUsageType).Count - 1
                If ComponentData.ScenarioMgr.NumScenarios < ScenarioIDXsSelected(FormUsageType)(idx) Then Continue For

                GI_local.TimeStepRangeByScenario.Add(ScenarioIDXsSelected(FormUsageType)(idx), New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
            Next
        End If
        Dim ScenarioTimeRange = New Dictionary(Of Integer, AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
        For Each scen In GI_local.TimeStepRangeByScenario.Keys
            ScenarioTimeRange.Add(scen, GetTimeStepRangeForScenario(scen, cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText(), False))
        Next
        GI_local.TimeStepRangeByScenario = ScenarioTimeRange

        'Parameters
        tvw_TransientJunctionParameters.AddParametersToGraphInstruction(GI_local, cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText, 24)

        Return GI_local

    End Function
    ''' <summary>
    ''' Builds a transient XTS graph request for either pipes or junctions, depending on the chosen
    ''' object type.
    ''' </summary>
    Public Function BuildTransientXTSGraphInstruction() As AFTGraphFunctions.AFTGraphInstruction_Standard

        Dim GI_local As New AFTGraphFunctions.AFTGraphInstruction_Standard
        GI_local.GraphType = GraphTypeEnum.TransientXTS

        'Obj Type
        GI_local.TransientXTSObjType = cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value
        ' Decides whether checked tags are read as pipe tags or junction tags.
        Dim ItemIsPipe = GI_local.TransientXTSObjType = ComponentData.objtypesEnum.objtypePipeTransient
        'Checklist
        'comments- if pipe type selected for defining transient xts, then server uses same pipe index for all stations instructed
        '                 thus just set instruction to 0 for the "station" and fill in dictionary with keys being pipe index and values being null
        For idx = 0 To chklst_XTSObjects.CheckedItems.Count - 1
            Dim temptag As Integer = chklst_XTSObjects.CheckedItems(idx).value
            Dim ObjectIdx = If(ItemIsPipe, PipeIndexFromTag(temptag), JctIndexFromTag(temptag))
            'Jcts
            If ItemIsPipe Then
                ' Add throws if two checked tags map to the same pipe index.
                GI_local.PipeStationsByIndex.Add(ObjectIdx, Nothing)
            Else
                ' Unlike the junction graph, duplicate junction indices are not filtered here.
                GI_local.JctIndices.Add(ObjectIdx)
            End If
        Next

        'Scenarios
        If lbl_XTSScenario.Text = "Current Only" Then
            GI_local.TimeStepRangeByScenario.Add(ComponentData.ScenarioMgr.CurrentNumber, New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
        Else
            'User selected scenarios
            For idx = 0 To ScenarioIDXsSelected(FormUsageType).Count - 1
                If ComponentData.ScenarioMgr.NumScenarios < ScenarioIDXsSelected(FormUsageType)(idx) Then Continue For

                GI_local.TimeStepRangeByScenario.Add(ScenarioIDXsSelected(FormUsageType)(idx), New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
            Next
        End If
        Dim ScenarioTimeRange = New Dictionary(Of Integer, AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
        For Each scen In GI_local.TimeStepRangeByScenario.Keys
            ScenarioTimeRange.Add(scen, GetTimeStepRangeForScenario(scen, cmb_XTSXUnits.RENVEVIAListSelectedNameText(), False))
        Next
        GI_local.TimeStepRangeByScenario = ScenarioTimeRange

        'needed to update station grid to match displayed parameter
        cmb_XTSParameterY_SelectedIndexChanged(cmb_XTSParameterY, Nothing)
        'Parameters
        tvw_XTSParameters.AddParametersToGraphInstruction(GI_local, cmb_XTSXUnits.RENVEVIAListSelectedNameText, 24)

        Return GI_local

    End Function

    ''' <summary>
    ''' In this sub, the profile instructions are set differently based on user selection.
    ''' </summary>
    Public Function BuildProfileGraphInstruction() As AFTGraphFunctions.AFTGraphInstruction_Standard

        ' Builds a profile graph request. A dynamic path finds one flow path from the checked
        ' pipes. A fixed path rebuilds a path for each checked grid row and then aligns their
        ' offsets.
        Dim GI_local As New AFTGraphFunctions.AFTGraphInstruction_Standard
        GI_local.GraphType = GraphTypeEnum.Profile

        'review findflowpath strings
        Dim FlowPathPipeList, FlowPathStationList, FlowPathJunctionList As New List(Of Integer)

        'for each flowpath listing, store path objects
        Dim FlowPathSimpleCollection As New Dictionary(Of String, AFTGraphFunctions.AFTGraphInstruction_Standard.FlowPathSimple)


        ' SelectedIndex is compared with ProfilePathTypeEnum. Any other index leaves the flow path
        ' collection empty.
        Select Case cmb_ProfilePathType.SelectedIndex
            Case ProfilePathTypeEnum.Dynamic
                GetPipeListFromList(chklst_ProfilePipes, FlowPathPipeList)

                ' The output animation option makes FindFlowPath use reversed flow.
                Dim RevFlow As Boolean = Opt_ProfileAnimateOutput.Checked
                Dim TempErrMsg As String = Nothing
                FindFlowPath(FlowPathPipeList, FlowPathStationList, FlowPathJunctionList, TempErrMsg, RevFlow, Nothing, True)

                If Not String.IsNullOrEmpty(TempErrMsg) Then
                    MsgBoxtoErrorMsg(TempErrMsg, MsgBoxStyle.Exclamation, AFTAppName)
                    ' Returns Nothing on a flow path error, so callers must check before using the
                    ' instruction.
                    Return Nothing
                End If

                FORMGraph.GraphGrTransObj(0).Clear()
                ' The FindFlowPath lists are read from index 1. The junction list holds one more
                ' entry than the pipe list, for the junctions at both ends.
                For I = 1 To FlowPathPipeList.Count
                    ' The station list holds pipe tags; see the PipeIndexFromTag call below.
                    FORMGraph.GraphGrTransObj(0).AddPipe(FlowPathStationList(I))
                Next I
                ' The first pipe of the path is the common pipe for the dynamic path.
                FORMGraph.GraphGrTransObj(0).PipeTagCommon = FlowPathStationList(1)

                For I = 1 To FlowPathPipeList.Count + 1
                    FORMGraph.GraphGrTransObj(0).AddJct(FlowPathJunctionList(I))
                Next I

                'add the dictionary; only one flowpath for this dynamic method
                FlowPathSimpleCollection.Add("", New AFTGraphFunctions.AFTGraphInstruction_Standard.FlowPathSimple)

                Dim TempPath = FlowPathSimpleCollection.Item("")

                'this looping covers what remains in the flow.pipeobj.count==0 loop for dynamic
                'get the pipe and jct indexes; convert station tag to stationnumber
                For J = 1 To FlowPathStationList.Count - 1 'will assume that pipes are first in list, then jcts
                    Dim tempidx = PipeIndexFromTag(FlowPathStationList(J))
                    ' Tags that map outside 1..MaxPipeIndex are dropped from the path.
                    If (tempidx > 0) And (tempidx <= MaxPipeIndex) Then
                        TempPath.PipeIndices.Add(tempidx)
                    End If
                Next

                For J = 1 To FlowPathJunctionList.Count - 1 'will assume that pipes are first in list, then jcts
                    Dim tempidx = JctIndexFromTag(FlowPathJunctionList(J))
                    If (tempidx > 0) And (tempidx <= MaxJctIndex) Then
                        TempPath.JctIndices.Add(tempidx)
                    End If
                Next

            Case ProfilePathTypeEnum.Fixed

                'look in grid for profile settings now that potentially have more than one path parameter available based on user selection
                Dim ProfilePipeChecklist As New List(Of Tuple(Of Integer, String, String, String)) '(row, disp_first, disp_last, tag_first)
                With GRD_ProfilePipes
                    ' Checked rows must be read before SetupProfileGrid clears the grid; otherwise
                    ' the selection is lost.
                    For I = 0 To .Rows - 1
                        If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, I, 0, I, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                            ProfilePipeChecklist.Add(New Tuple(Of Integer, String, String, String)(I, .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, I, 2), .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, I, 2), .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, I, 3)))
                        End If
                    Next
                End With

                'remove row info
                SetupProfileGrid()

                'now add info based on the checklist
                With GRD_ProfilePipes
                    For Each item In ProfilePipeChecklist
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, item.Item1, 0, item.Item1, 0) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, item.Item1, 2, item.Item1, 2) = item.Item2 'display on the grid
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, item.Item1, 3, item.Item1, 3) = item.Item4 'tag of first value to store tag on the grid

                        Dim tmpGTO = FORMGraph.GraphGrTransObj(item.Item1)
                        tmpGTO.PipeTagCommon = item.Item4

                        'get the reversed setting of pipegrtransobj from current pipeobjectlist
                        'if tagFirst < tagLast than NOT reversed. if tagfirst > taglast then reversed
                        'if reversed, set PipeTagCommon = tagLast
                        'start w/ pipeTagFirst=tagFirst; pipeTagLast=tagLast
                        If tmpGTO.NumPipes > 1 Then
                            ' Built pipes are matched on their display name. Otherwise the column
                            ' 2 text is parsed with CInt, which throws if it is not numeric.
                            If tmpGTO.PipeIndexFirst > 0 And tmpGTO.PipeIndexLast > 0 Then 'ALL built pipes
                                ' The first-pipe column shows this pipe, so the stored order runs
                                ' opposite to the grid. Reversing makes PipeIndexFirst match the
                                ' grid's first pipe.
                                If PipeObj(tmpGTO.PipeIndexLast).NumberAndName(False, 1, True) = .TextMatrix(item.Item1, 2) Then 'disp_last
                                    'list is flipped
                                    tmpGTO.ReverseObjects()
                                End If
                            Else 'mixed
                                If tmpGTO.PipeTagLast = CInt(.TextMatrix(item.Item1, 2)) Then
                                    'list is flipped
                                    tmpGTO.ReverseObjects()
                                End If
                            End If
                        End If

                        'check and set pipeCommon
                        If tmpGTO.PipeIndexCommon > 0 Then
                            If Not (PipeObj(tmpGTO.PipeIndexCommon).NumberAndName(False, 1, True) = .TextMatrix(item.Item1, 3)) Then 'disp_common
                                'set pipeCommon to pipeLast
                                'in most cases, if pipeCommon is greater than 0, then it matches the tag of the name in the grid
                                'in past yet DYNAMIC methods, findflowpath found pipes in opposite order and the reversed forms were needed
                                '    these use cases might not exist now
                                If tmpGTO.PipeTagFirst = tmpGTO.PipeTagCommon Then
                                    tmpGTO.PipeTagCommon = tmpGTO.PipeTagLast
                                Else
                                    tmpGTO.PipeTagCommon = tmpGTO.PipeTagFirst
                                End If
                            End If
                        Else
                            If tmpGTO.PipeTagCommon <> CInt(.TextMatrix(item.Item1, 3)) Then
                                If tmpGTO.PipeTagFirst = tmpGTO.PipeTagCommon Then
                                    tmpGTO.PipeTagCommon = tmpGTO.PipeTagLast
                                Else
                                    tmpGTO.PipeTagCommon = tmpGTO.PipeTagFirst
                                End If
                            End If
                        End If

                        Dim tempPipeID = .TextMatrix(item.Item1, 1)
                        ' Dictionary.Add throws ArgumentException if two checked rows have the
                        ' same column 1 text.
                        FlowPathSimpleCollection.Add(tempPipeID, New AFTGraphFunctions.AFTGraphInstruction_Standard.FlowPathSimple)
                        Dim TempPath = FlowPathSimpleCollection.Item(tempPipeID)

                        For J = 1 To tmpGTO.NumPipes
                            TempPath.PipeIndices.Add(tmpGTO.PipeIndex(J))
                        Next
                        For J = 1 To tmpGTO.NumJcts
                            TempPath.JctIndices.Add(tmpGTO.JctIndex(J))
                        Next
                        ' Copied so SetupProfileOffsets can group paths by their shared common
                        ' pipe.
                        TempPath.PipeTagCommon = tmpGTO.PipeTagCommon
                    Next
                End With

                'now can setup the offsets
                SetupProfileOffsets(FlowPathSimpleCollection)

        End Select

        ' For the dynamic type this holds the single path under "". For the fixed type it holds
        ' one path per checked row, keyed by column 1.
        GI_local.ProfilePlotFlowPathByGroupName = FlowPathSimpleCollection

        'Scenarios
        If lbl_ProfileScenario.Text = "Current Only" Then
            GI_local.TimeStepRangeByScenario.Add(ComponentData.ScenarioMgr.CurrentNumber, New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
        Else
            'User selected scenarios
            For idx = 0 To ScenarioIDXsSelected(FormUsageType).Count - 1
                If ComponentData.ScenarioMgr.NumScenarios < ScenarioIDXsSelected(FormUsageType)(idx) Then Continue For

                GI_local.TimeStepRangeByScenario.Add(ScenarioIDXsSelected(FormUsageType)(idx), New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
            Next
        End If
        Dim ScenarioTimeRange = New Dictionary(Of Integer, AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo)
        For Each scen In GI_local.TimeStepRangeByScenario.Keys
            ScenarioTimeRange.Add(scen, GetTimeStepRangeForScenario(scen, cmb_ProfileXUnits.RENVEVIAListSelectedNameText(), False))
        Next
        GI_local.TimeStepRangeByScenario = ScenarioTimeRange

        'Parameters
        tvw_ProfileParameters.AddParametersToGraphInstruction(GI_local, cmb_ProfileXUnits.RENVEVIAListSelectedNameText, 0)

        'Animation
        If Opt_ProfileAnimateSolver.Checked Then
            ' If neither option is checked, AnimateMode keeps its default value.
            GI_local.AnimateMode = AFTGraphFunctions.AFTGraphInstruction_Standard.AnimationMode.Solver
        ElseIf Opt_ProfileAnimateOutput.Checked Then
            GI_local.AnimateMode = AFTGraphFunctions.AFTGraphInstruction_Standard.AnimationMode.Output
        End If

        GI_local.AnimationUnits = cmb_ProfileAnimationTimeUnits.RENVEVIAListSelectedNameText()

        Return GI_local

    End Function
    ''' <summary>
    ''' Aligns profile paths that share a common pipe by setting FlowPathLengthFeetOffSet. A
    ''' negative offset marks a path that is not yet aligned. Paths that come in with an offset of 0
    ''' or more are never changed.
    ''' </summary>
    Friend Sub SetupProfileOffsets(ByVal FlowPaths As Dictionary(Of String, AFTGraphFunctions.AFTGraphInstruction_Standard.FlowPathSimple))

        'possible that the user altered which path would be plotted in the same grid, so reset all offsets BUT preserve max lengths
        'manipulate for each scenario; BUT whenever info is being manipulated, change all scenarios

        'general pseudo code:
        'get the max-first parameter, then outer offset = found length - path length
        'next paths (not including max first th):
        '   if common with the first th and those components are the same as the specific paths[n], offset= outeroffset
        '   if common with the first th and those components are NOT the same... compute and set

        'for each th with negative offsetgraph, set the flowpath dictionary for the temp method (class property pipelistname dictionary)
        Dim BreakLoop As Boolean = True

        'in order to setup the flowpath, need first flowpath in each "path grouping" and its max 
        Dim MaxPathLength As Single
        ' Each pass aligns at least one path whose offset is still negative, so the loop ends.
        ' Another pass runs whenever a pair of still-unaligned paths shares PipeTagCommon, because
        ' which paths match depends on the order of the dictionary keys.
        Do While BreakLoop
            BreakLoop = False
            For Each pathstart In FlowPaths.Keys
                ' Resets per start path so the max comes only from paths grouped with this one.
                MaxPathLength = -1

                'first parameter only...
                If FlowPaths(pathstart).FlowPathLengthFeetOffSet < 0 Then 'factors into gathering maxes

                    For Each pathcompare In FlowPaths.Keys
                        If pathcompare = pathstart Then Continue For
                        If FlowPaths(pathcompare).FlowPathLengthFeetOffSet < 0 Then

                            If FlowPaths(pathstart).PipeTagCommon = FlowPaths(pathcompare).PipeTagCommon Then
                                BreakLoop = True 'loop again to check if need to update...depends on order in which the compare elemets are stored in the dictionary
                                'If CommonDiff(40)-CommonP1M1FT(25.82)>0 then offset = 14.18 ft
                                '   there are cases where the common path for the longer total is not shared by the shorter total
                                '      In these cases, the longest (or last common piece) is full length of the shorter total: ex. P40M1..P40M2 -> reduce M2 by common length
                                If (FlowPaths(pathstart).PipeIndexCommon = FlowPaths(pathstart).PipeIndices(0)) And (FlowPaths(pathcompare).PipeIndexCommon = FlowPaths(pathcompare).PipeIndices(0)) Then
                                    ' do nothing
                                ElseIf (FlowPaths(pathstart).PipeIndexCommon = FlowPaths(pathstart).PipeIndices(FlowPaths(pathstart).PipeIndices.Count - 1)) And (FlowPaths(pathcompare).PipeIndexCommon = FlowPaths(pathcompare).PipeIndices(FlowPaths(pathcompare).PipeIndices.Count - 1)) Then
                                    ' Path lengths count toward the max only when the common pipe
                                    ' is the last pipe of both paths. Example: A is 100 ft and B
                                    ' is 60 ft, both ending on the same pipe, so the max is 100,
                                    ' A's offset is 0 and B's offset is 40, and their ends line
                                    ' up. When the common pipe is first in both paths, or first in
                                    ' one and last in the other, the max stays -1.
                                    If FlowPaths(pathstart).PathLengthFeet > MaxPathLength Then
                                        MaxPathLength = FlowPaths(pathstart).PathLengthFeet
                                    End If
                                    If FlowPaths(pathcompare).PathLengthFeet > MaxPathLength Then
                                        MaxPathLength = FlowPaths(pathcompare).PathLengthFeet
                                    End If
                                Else
                                    ' do nothing
                                End If
                            End If
                        End If
                    Next
                    ' MaxPathLength is still -1 here unless the last-pipe case matched. It is
                    ' never below the start path's own length when positive, so the start path
                    ' always gets an offset of 0 or more and stops counting as unaligned.
                    If MaxPathLength > 0 Then
                        FlowPaths(pathstart).FlowPathLengthFeetOffSet = MaxPathLength - FlowPaths(pathstart).PathLengthFeet
                    Else
                        FlowPaths(pathstart).FlowPathLengthFeetOffSet = 0
                    End If

                    For Each pathcompare In FlowPaths.Keys
                        If pathcompare = pathstart Then Continue For
                        If FlowPaths(pathcompare).FlowPathLengthFeetOffSet < 0 Then

                            If FlowPaths(pathstart).PipeTagCommon = FlowPaths(pathcompare).PipeTagCommon Then
                                If MaxPathLength > 0 Then
                                    ' This offset is negative if the compare path was not counted
                                    ' in the max and is longer than it. It then stays unaligned
                                    ' and is handled on a later pass or set to 0 below.
                                    FlowPaths(pathcompare).FlowPathLengthFeetOffSet = MaxPathLength - FlowPaths(pathcompare).PathLengthFeet
                                Else
                                    FlowPaths(pathcompare).FlowPathLengthFeetOffSet = 0
                                End If
                            End If
                        End If
                    Next

                End If
            Next
        Loop

        'deal with the situation where not common buts overlapts other components...
        For Each pathstart In FlowPaths.Keys
            ' Paths that never matched another path keep a negative offset, so they are drawn
            ' unshifted.
            If FlowPaths(pathstart).FlowPathLengthFeetOffSet < 0 Then FlowPaths(pathstart).FlowPathLengthFeetOffSet = 0
        Next

    End Sub
    Public Function BuildForceGraphInstruction() As AFTGraphFunctions.AFTGraphInstruction_Standard

        Dim GI_local As New AFTGraphFunctions.AFTGraphInstruction_Standard

        Return GI_local

    End Function
    Public Function BuildForcevsFrequencyGraphInstruction() As AFTGraphFunctions.AFTGraphInstruction_Standard

        Dim GI_local As New AFTGraphFunctions.AFTGraphInstruction_Standard

        Return GI_local

    End Function
#End Region


End Class


#Region "ControlDeclarations"
Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

End Class
#End Region
