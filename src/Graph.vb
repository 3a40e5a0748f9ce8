''' <summary>
''' Keeps module-wide graph state and the helpers that link the graph windows to the current network
''' selection and that draw pump operating-limit markers. The selection helpers read SelectedObjs,
''' JctObj and PipeObj and return pipe or junction tags. SetGraphForm and SetGraphFormChild change
''' FORMGraph, pause or stop animation on the graph being left, and relabel stacked graphs through
''' SetGraphTags. The renumbering helpers rewrite tags stored in CurrentGraphSets. AORPORProcessor
''' is used in a fixed order: ProcessPoints while a pump curve is built, FinalizePoints once per
''' curve, then FinalizeSeries to produce chart series.
''' </summary>
Module Graph

    Friend CurrentGraphGroups As New SortedList(Of String, CGraphGroup)
    Friend FormGraphCancel As New GraphCancel_Form
    Friend GraphIcons As New ImageList
    Friend GraphIconsUnloaded As Integer
    Friend GraphIconsloaded As Integer
    Friend GraphIconsChanged As Integer
    Friend GraphIconsMultiScenario As Integer
    Friend LastAnnotation As New CGraphSetFormat.Annotation("")
    Friend SelectedWSPipeInletTags As New List(Of Integer)
    Friend SelectedWSPipeOutletTags() As Integer
    Friend SelectedWSJunctionTags() As Integer

    Friend FormGraphGuide As GuideFormGraph_Form

    ''' <summary>
    ''' Marks pump-curve graph sets that belong to a group and were built from the given scenario as
    ''' out of date, then reloads the graph list so the new status shows. Other graph types, and
    ''' sets whose Group is empty, are left alone. The scenario path must match exactly as a string.
    ''' </summary>
    Friend Sub ClearPumpVSystemData(ByVal LocalScenarioPathName As String)
        For Each g As Graph_Cls In CurrentGraphSets
            If g.GraphType = GraphData_Form.formusageEnum.formusageGraphPumpCurve Then 'Pump curve with system data
                If g.Group.Length > 0 Then
                    If g.ScenarioData.ScenarioFullPath = LocalScenarioPathName Then g.ScenarioData.UpToDateStatus = CGraphScenario.UpToDateStatusEnum.OutOfDate
                End If
            End If
        Next g
        ' The graph list is reloaded once after the loop, even when no set changed.
        FORMMDI.GraphList.GraphStateLoadList()
    End Sub


    ''' <summary>
    ''' Counter behind FormatIndexGetNext. It starts at 0 and is only ever incremented, so
    ''' successive calls return 1, 2, 3 and so on for as long as the program runs.
    ''' </summary>
    Private FormatIndex As Integer = 0
    Friend Function FormatIndexGetNext() As Integer
        FormatIndex = FormatIndex + 1
        Return FormatIndex
    End Function

    ''' <summary>
    ''' Returns the junction type shared by every selected junction, but only when at least one of
    ''' them has transient output; otherwise it returns -1. Selection entries of 0 are skipped.
    ''' Example: two selected junctions of one type, one with nonzero TransientOutput, return that
    ''' type. The same two with no transient output return -1. Two different types return -1 at the
    ''' first mismatch, without checking the remaining junctions.
    ''' </summary>
    Friend Function GetSelectedJunctionsType() As JunctionTypeEnum
        ' -1 serves both as "no type seen yet" inside the loop and as the failure result.
        Dim Result As JunctionTypeEnum = -1
        If SelectedObjs.NumSelectedJcts = 0 Then
            Return Result
        End If
        Dim TransientNodeFound As Boolean
        For Each JctIndex As Integer In SelectedObjs.GetSelectedJcts
            If JctIndex = 0 Then Continue For
            If Result = -1 Then
                Result = JctObj(JctIndex).JctType
                ' The first real junction sets both the type and the starting transient flag.
                If JctObj(JctIndex).TransientOutput <> 0 Then TransientNodeFound = True
            Else
                If Result = JctObj(JctIndex).JctType Then
                    ' Once a transient junction is found the flag stays set, so later junctions
                    ' only need to match the type.
                    If TransientNodeFound = False Then
                        TransientNodeFound = (JctObj(JctIndex).TransientOutput <> 0)
                    End If
                Else
                    Return -1
                End If
            End If
        Next JctIndex
        ' A selection whose types all agree still fails here if none of the junctions has
        ' transient output.
        If TransientNodeFound Then
            Return Result
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Returns the pipe numbers of the selected pipes, one array slot per selection entry, in
    ''' selection order. With nothing selected the result is a one-element array holding 0. A
    ''' selection entry of 0 is not looked up, but it still takes a slot, which stays 0, so slot
    ''' positions line up with the selection.
    ''' </summary>
    Friend Function GetSelectedPipeTags() As Integer()
        Dim index As Integer
        Dim Result(0) As Integer
        If SelectedObjs.NumSelectedPipes > 0 Then
            ReDim Result(SelectedObjs.NumSelectedPipes - 1)
            For Each ptridx As Integer In SelectedObjs.GetSelectedPipes
                If ptridx <> 0 Then Result(index) = PipeObj(ptridx).Number
                ' The index advances even for a skipped 0 entry, which keeps slots aligned with
                ' the selection.
                index += 1
            Next ptridx
        End If
        Return Result
    End Function

    ''' <summary>
    ''' List form of GetSelectedPipeTags. Every entry from GetSelectedPipes is looked up, including
    ''' any 0 entry, and an empty selection gives an empty list rather than a single 0.
    ''' </summary>
    Friend Function GetSelectedPipeTagsList() As List(Of Integer)
        Dim Result As New List(Of Integer)
        For Each ptridx As Integer In SelectedObjs.GetSelectedPipes
            Result.Add(PipeObj(ptridx).Number)
        Next ptridx
        Return Result
    End Function

    ''' <summary>
    ''' Collects the numbers of pipes attached to the selected junctions, chosen by the sign of
    ''' PipeIndexSigned: positive entries when Outlet is True, negative entries when it is False.
    ''' Results start at index 1 and slot 0 stays 0. With no junction selected, a two-slot array of
    ''' zeros is returned. Example: one junction with signed entries +3 and -5 and Outlet True gives
    ''' {0, number of pipe 3}. A pipe shared by two selected junctions is listed once for each
    ''' junction.
    ''' </summary>
    Friend Function GetSelectedJctPipeTags(ByVal Outlet As Boolean) As Integer()
        Dim lbound As Integer = 1
        Dim Result(1) As Integer
        If SelectedObjs.NumSelectedJcts = 0 Then
            Return Result
        End If
        For Each jctIdx As Integer In SelectedObjs.GetSelectedJcts
            If jctIdx = 0 Then Continue For
            For i As Integer = 1 To JctObj(jctIdx).NumberOfPipes
                If Outlet Then
                    If JctObj(jctIdx).PipeIndexSigned(i) > 0 Then
                        ' The array grows by one slot per match. lbound is the next free index; it
                        ' starts at 1, so slot 0 is never filled.
                        ReDim Preserve Result(lbound)
                        ' The direction test uses PipeIndexSigned, while the lookup into PipeObj
                        ' uses PipeIndex.
                        Result(lbound) = PipeObj(JctObj(jctIdx).PipeIndex(i)).Number
                        lbound += 1
                    End If
                Else
                    If JctObj(jctIdx).PipeIndexSigned(i) < 0 Then
                        ReDim Preserve Result(lbound)
                        Result(lbound) = PipeObj(JctObj(jctIdx).PipeIndex(i)).Number
                        lbound += 1
                    End If
                End If
            Next
        Next jctIdx
        Return Result
    End Function

    ''' <summary>
    ''' Uses the same selection and sign rule as GetSelectedJctPipeTags, but returns a zero-based
    ''' list with no placeholder slot; an empty selection gives an empty list.
    ''' </summary>
    Friend Function GetSelectedJctPipeTagsList(ByVal Outlet As Boolean) As List(Of Integer)
        Dim Result As New List(Of Integer)
        If SelectedObjs.NumSelectedJcts = 0 Then
            Return Result
        End If
        For Each jctIdx As Integer In SelectedObjs.GetSelectedJcts
            If jctIdx = 0 Then Continue For
            For i As Integer = 1 To JctObj(jctIdx).NumberOfPipes
                If Outlet Then
                    If JctObj(jctIdx).PipeIndexSigned(i) > 0 Then Result.Add(PipeObj(JctObj(jctIdx).PipeIndex(i)).Number)
                Else
                    If JctObj(jctIdx).PipeIndexSigned(i) < 0 Then Result.Add(PipeObj(JctObj(jctIdx).PipeIndex(i)).Number)
                End If
            Next
        Next jctIdx
        Return Result
    End Function

    ''' <summary>
    ''' Returns junction numbers, from index 1 upward, for selected junctions that have transient
    ''' output, or for every selected junction when XTSEnabled is set. Slot 0 stays 0. When no
    ''' junction qualifies, the array is never dimensioned and Nothing is returned.
    ''' </summary>
    Friend Function GetSelectedJunctionTags() As Integer()
        Dim lbound As Integer = 1
        Dim Result() As Integer
        For Each jctindex As Integer In SelectedObjs.GetSelectedJcts
            If jctindex = 0 Then Continue For
            ' XTSEnabled overrides the per-junction TransientOutput test for every junction.
            If JctObj(jctindex).TransientOutput <> 0 OrElse XTSEnabled Then
                ReDim Preserve Result(lbound)
                Result(lbound) = JctObj(jctindex).Number
                lbound += 1
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Makes gf the active graph. Before the switch, the animation on the current graph's tiler
    ''' controller and on the graph itself is set to Pause if it was playing or paused, and to Stop
    ''' otherwise. The stacked-graph label on gf is then shown only when gf's stack holds more than
    ''' one graph and the formatting window is visible.
    ''' </summary>
    Friend Sub SetGraphForm(ByVal gf As Graph_UC)

        ' Helper forms are deactivated only when the graph guide form exists and gf is not already
        ' the active graph.
        If FormGraphGuide IsNot Nothing And FORMGraph IsNot gf Then
            FORMMDI.DeactivateHelperForms(False)
        End If

        If FORMGraph IsNot Nothing AndAlso FORMGraph.docGraphTiler IsNot Nothing AndAlso FORMGraph.docGraphTiler.ControllerGraph IsNot Nothing Then
            ' Play becomes Pause, keeping the position, and any other mode becomes Stop. The same
            ' rule is applied again below to the graph control itself.
            If FORMGraph.docGraphTiler.ControllerGraph.AnimationMode = AnimationModeEnum.AnimationModePlay OrElse FORMGraph.docGraphTiler.ControllerGraph.AnimationMode = AnimationModeEnum.AnimationModePause Then
                FORMGraph.docGraphTiler.ControllerGraph.AnimationMode = AnimationModeEnum.AnimationModePause
            Else
                FORMGraph.docGraphTiler.ControllerGraph.AnimationMode = AnimationModeEnum.AnimationModeStop
            End If
        End If

        If FORMGraph IsNot Nothing Then
            If FORMGraph.AnimationMode = AnimationModeEnum.AnimationModePlay OrElse FORMGraph.AnimationMode = AnimationModeEnum.AnimationModePause Then
                FORMGraph.AnimationMode = AnimationModeEnum.AnimationModePause
            Else
                FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeStop
            End If
        End If

        ' FORMGraph must be assigned before SetGraphTags runs, because SetGraphTags reads the
        ' stack of FORMGraph, not of its argument.
        FORMGraph = gf

        ' Without a formatting window, only the active graph changes; FORMGraphChild and the label
        ' are left as they were.
        If FORMGraphFormatting Is Nothing Then
            Exit Sub
        End If
        FORMGraphFormatting.TimHighliteStop()
        FORMGraphChild = gf
        Dim FormatVisible As Boolean = True
        ' SetGraphTags returns the number of stacked graphs, and a single graph gets no label.
        If SetGraphTags(gf) > 1 Then
            FormatVisible = True
        Else
            FormatVisible = False
        End If
        ' Even for a stack, the label stays hidden while the formatting window is hidden.
        If Not FORMGraphFormatting.Visible Then
            FormatVisible = False
        End If

        gf.lblFormat.Visible = FormatVisible
        gf.lblFormat.Invalidate()

    End Sub

    ''' <summary>
    ''' Used when one graph inside a stack is picked. gf becomes FORMGraphChild. FORMGraph becomes
    ''' gf itself when gf has no parent or sits directly in a docking ControlContainer or a
    ''' GraphTilerGroup_UC; otherwise it becomes the control three Parent levels up. Any exception,
    ''' such as a missing formatting window or a failed cast, is swallowed and the remaining steps
    ''' are skipped.
    ''' </summary>
    Friend Sub SetGraphFormChild(ByVal gf As Graph_UC)
        Try
            FORMGraphFormatting.TimHighliteStop()
            FORMGraphChild = gf
            If gf.Parent Is Nothing Then
                FORMGraph = gf
            ElseIf TypeOf gf.Parent Is DevExpress.XtraBars.Docking.ControlContainer OrElse TypeOf gf.Parent Is GraphTilerGroup_UC Then
                FORMGraph = gf
            Else
                ' Three Parent hops reach the containing graph. The assignment converts that
                ' ancestor to Graph_UC and throws into the Catch if it is some other control.
                FORMGraph = gf.Parent.Parent.Parent
            End If
            Dim FormatVisible As Boolean = True
            If SetGraphTags(gf) > 1 Then
                FormatVisible = True
            Else
                FormatVisible = False
            End If
            If Not FORMGraphFormatting.Visible Then
                FormatVisible = False
            End If
            gf.lblFormat.Visible = FormatVisible
            gf.lblFormat.Invalidate()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Labels every graph in FORMGraph's stack and returns how many graphs there are. Numbers count
    ''' down from the bottom: index 0 is the bottom graph and gets the highest number. Example with
    ''' three graphs: index 0 is "Stacked Graph 3 (Bottom)", index 1 is "Stacked Graph 2", index 2
    ''' is "Stacked Graph 1 (Top)". A single graph is counted but not labelled and gets no border.
    ''' </summary>
    Public Function SetGraphTags(ByRef gf As Graph_UC) As Integer
        Dim GraphsList As List(Of Graph_UC) = FORMGraph.GetGraphs
        ' All labels are hidden here; the callers decide visibility from the returned count.
        FORMGraph.lblFormat.Visible = False
        If GraphsList.Count > 1 Then
            Dim idx As Integer
            For idx = 0 To GraphsList.Count - 1
                Dim GraphUC As Graph_UC = GraphsList(idx)
                GraphUC.lblFormat.Visible = False
                GraphUC.GRA_Data.BorderOptions.Thickness = 3
                GraphUC.GRA_Data.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.True
                If idx = 0 Then
                    ' Tag holds the label, a Chr(20) separator, then the Y-axis title with its
                    ' units stripped. lblFormat gets only the label part.
                    GraphUC.Tag = "Stacked Graph " & (GraphsList.Count - idx).ToString & " (Bottom) " & Chr(20) & GraphUC.GraphTitleStripUnits(Graph_UC.GraphAreaEnum.YAxis)
                    GraphUC.lblFormat.Text = "Stacked Graph " & (GraphsList.Count - idx).ToString & " (Bottom) "
                ElseIf idx = GraphsList.Count - 1 Then
                    GraphUC.Tag = "Stacked Graph " & (GraphsList.Count - idx).ToString & " (Top) " & Chr(20) & GraphUC.GraphTitleStripUnits(Graph_UC.GraphAreaEnum.YAxis)
                    GraphUC.lblFormat.Text = "Stacked Graph " & (GraphsList.Count - idx).ToString & " (Top) "
                Else
                    GraphUC.Tag = "Stacked Graph " & (GraphsList.Count - idx).ToString & " " & Chr(20) & GraphUC.GraphTitleStripUnits(Graph_UC.GraphAreaEnum.YAxis)
                    GraphUC.lblFormat.Text = "Stacked Graph " & (GraphsList.Count - idx).ToString
                End If
            Next
        Else
        End If
        Return GraphsList.Count
    End Function

    ''' <summary>
    ''' After a pipe is renumbered from oldTag to newtag, rewrites that number in List1 of each
    ''' graph set that stores pipe tags. These are gradeline and profile graphs, solution graphs
    ''' filtered to pipes (ComponentsFilter 0), transient pipe data in its fixed-width form, and XTS
    ''' data when ComponentsFilter is 1. Every other listed graph type is left unchanged.
    ''' </summary>
    Public Sub GraphItemsUpdatePipeTags(ByVal oldTag As Integer, ByVal newtag As Integer)
        For Each gc As Graph_Cls In CurrentGraphSets
            Select Case gc.GraphType
                Case GraphData_Form.formusageEnum.formusageGraphGradeline
                    UpdateTagsinList(gc.List1, oldTag, newtag)
                Case GraphData_Form.formusageEnum.formusageGraphProfile
                    UpdateTagsinList(gc.List1, oldTag, newtag)
                Case GraphData_Form.formusageEnum.formusageGraphSlurrySystemCurve

                Case GraphData_Form.formusageEnum.formusageGraphSolutions
                    ' Solution graphs hold either pipes or junctions, so only a pipe filter is
                    ' touched here; the junction method handles the other filter values.
                    If gc.ComponentsFilter = 0 Then UpdateTagsinList(gc.List1, oldTag, newtag)  'pipes =0, Junctions 1

                Case GraphData_Form.formusageEnum.formusageGraphSystemCurve

                Case GraphData_Form.formusageEnum.formusagePumpSystemCurve


                Case GraphData_Form.formusageEnum.formusageTransientWHForceData

                Case GraphData_Form.formusageEnum.formusageTransientWHJctData

                Case GraphData_Form.formusageEnum.formusageTransientWHPipeData
                    ' Transient pipe entries carry the tag inside a longer fixed-width string, so
                    ' they need the TPipe variant.
                    UpdateTagsinListTPipe(gc.List1, oldTag, newtag)
                Case GraphData_Form.formusageEnum.formusageTransientXTSData
                    If gc.ComponentsFilter = 1 Then UpdateTagsinList(gc.List1, oldTag, newtag)
            End Select
        Next gc
    End Sub
    ''' <summary>
    ''' Junction counterpart of GraphItemsUpdatePipeTags. It rewrites junction tags in solution
    ''' graphs with a nonzero ComponentsFilter, in system curve and pump system curve graphs, in
    ''' transient junction data, and in XTS data whose ComponentsFilter is anything other than 1.
    ''' Between them, the two methods divide solution and XTS graph sets by ComponentsFilter, so
    ''' each list is updated by only one method.
    ''' </summary>
    Public Sub GraphItemsUpdateJctTags(ByVal oldTag As Integer, ByVal newtag As Integer)
        For Each gc As Graph_Cls In CurrentGraphSets
            Select Case gc.GraphType
                Case GraphData_Form.formusageEnum.formusageGraphGradeline

                Case GraphData_Form.formusageEnum.formusageGraphProfile

                Case GraphData_Form.formusageEnum.formusageGraphSlurrySystemCurve

                Case GraphData_Form.formusageEnum.formusageGraphSolutions
                    If gc.ComponentsFilter > 0 Then UpdateTagsinList(gc.List1, oldTag, newtag)  'pipes =0, Junctions 1

                Case GraphData_Form.formusageEnum.formusageGraphSystemCurve
                    UpdateTagsinList(gc.List1, oldTag, newtag)
                Case GraphData_Form.formusageEnum.formusagePumpSystemCurve
                    UpdateTagsinList(gc.List1, oldTag, newtag)

                Case GraphData_Form.formusageEnum.formusageTransientWHForceData

                Case GraphData_Form.formusageEnum.formusageTransientWHJctData
                    UpdateTagsinList(gc.List1, oldTag, newtag)
                Case GraphData_Form.formusageEnum.formusageTransientWHPipeData


                Case GraphData_Form.formusageEnum.formusageTransientXTSData
                    If Not gc.ComponentsFilter = 1 Then UpdateTagsinList(gc.List1, oldTag, newtag)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Replaces each entry that parses as an integer equal to oldval with newval, stored back as
    ''' its string form. Example: {"15", "7", "x"} with 15 renumbered to 22 becomes {"22", "7",
    ''' "x"}. Every match is replaced, not just the first, and non-numeric entries are skipped.
    ''' </summary>
    Public Sub UpdateTagsinList(list As List(Of String), oldval As Integer, newval As Integer)
        For i As Integer = 0 To list.Count - 1
            Try
                Dim iTest As Integer
                ' TryParse screens out text entries, so CInt on the next line only runs on values
                ' that parse.
                If Integer.TryParse(list(i), iTest) Then
                    If CInt(list(i)) = oldval Then
                        list(i) = newval
                    End If
                End If

            Catch ex As Exception

            End Try
        Next

    End Sub
    ''' <summary>
    ''' Rewrites entries laid out as two leading characters, a six-digit zero-padded tag, then an
    ''' optional remainder. Example: "ab000015cd" with oldval 15 and newval 122 becomes
    ''' "ab000122cd". An entry shorter than eight characters, or one whose middle six characters are
    ''' not numeric, makes Substring or CInt throw and is left unchanged by the Catch.
    ''' </summary>
    Public Sub UpdateTagsinListTPipe(list As List(Of String), oldval As Integer, newval As Integer)
        Dim val1 As String = ""
        Dim val2 As String = ""
        Dim val3 As String = ""
        For i As Integer = 0 To list.Count - 1
            Try
                val1 = list.Item(i).Substring(0, 2)
                val2 = list.Item(i).Substring(2, 6)
                val3 = ""
                ' Anything after the eighth character is carried over unchanged.
                If list.Item(i).Length > 8 Then val3 = list.Item(i).Substring(8)
                If CInt(val2) = oldval Then
                    ' The new tag is padded back to six digits so the layout keeps its width.
                    val2 = newval.ToString.PadLeft(6, "0"c)
                    list.Item(i) = val1 & val2 & val3
                End If
            Catch ex As Exception

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Reorders a boundary series so its X values rise, apart from the NaN break points. A point
    ''' whose value is NaN marks where one run ends and the next begins; its X is moved onto the X
    ''' of the point before it, so the gap sits there. A point whose X does not exceed the last
    ''' appended X is inserted just before the last point, so it moves back only one place. Example:
    ''' X values 1, 3, 2 come out as 1, 2, 3. A series that starts with a NaN point is returned
    ''' unchanged.
    ''' </summary>
    Public Function CheckAORPORSeriesOrder(series As DevExpress.XtraCharts.Series) As DevExpress.XtraCharts.Series
        Try
            Dim NewOrderList As New List(Of DevExpress.XtraCharts.SeriesPoint)
            Dim PreviousPtX As Double = Double.MinValue
            Dim PreviousPtY As Double = Double.MinValue
            Dim PreviousNextPtY As Double = Double.MinValue
            ' The enumerator is walked by hand so that it can be disposed in the Finally even when
            ' a step throws.
            Dim points = series.Points.GetEnumerator
            Dim idx As Integer = 0
            Try
                While points.MoveNext
                    Dim pt As DevExpress.XtraCharts.SeriesPoint = points.Current
                    ' If the first point is NaN there is no previous point, so the lookup throws
                    ' and the outer Catch returns the series untouched.
                    If Double.IsNaN(pt.Values(0)) Then  'start of an up-down series
                        If pt.NumericalArgument <> NewOrderList.Item(NewOrderList.Count - 1).NumericalArgument Then
                            pt.NumericalArgument = NewOrderList.Item(NewOrderList.Count - 1).NumericalArgument
                        End If
                        NewOrderList.Add(pt)
                        ' PreviousPtX follows appended points only; an inserted point does not
                        ' change it.
                        PreviousPtX = pt.NumericalArgument
                    ElseIf pt.NumericalArgument > PreviousPtX Then
                        NewOrderList.Add(pt)
                        PreviousPtX = pt.NumericalArgument
                    Else
                        ' Inserting at Count - 1 places the point before the most recently
                        ' appended one.
                        NewOrderList.Insert(NewOrderList.Count - 1, pt)
                    End If
                End While
            Finally
                If TypeOf points Is IDisposable Then
                    TryCast(points, IDisposable).Dispose()
                End If
            End Try
            ' Points are replaced only after the whole walk succeeds, so a failure leaves the
            ' original points in place.
            series.Points.Clear()
            series.Points.AddRange(NewOrderList.ToArray)
            Return series
        Catch ex As Exception
            Return series
        End Try
    End Function

    ''' <summary>
    ''' Collects, for each pump junction, the points where the AOR and POR lower and upper limits
    ''' meet a pump curve, and turns them into chart series. The val dictionaries hold one X and one
    ''' Y per key from GetKey. ProcessPoints fills in the Y values, FinalizePoints copies the four
    ''' resulting points into the per-junction sorted dictionaries, and FinalizeSeries draws them as
    ''' lines.
    ''' </summary>
    Friend Class AORPORProcessor


        ''' <summary>
        ''' The outer key is the junction index as text. The inner SortedDictionary is keyed by the
        ''' string built in FinalizePoints, whose order follows X within one pump key.
        ''' </summary>
        Friend Property AORPointsL As New Dictionary(Of String, SortedDictionary(Of String, DevExpress.XtraCharts.SeriesPoint))
        Friend Property AORPointsU As New Dictionary(Of String, SortedDictionary(Of String, DevExpress.XtraCharts.SeriesPoint))
        Friend Property PORPointsL As New Dictionary(Of String, SortedDictionary(Of String, DevExpress.XtraCharts.SeriesPoint))
        Friend Property PORPointsU As New Dictionary(Of String, SortedDictionary(Of String, DevExpress.XtraCharts.SeriesPoint))
        ''' <summary>
        ''' Limit X values and interpolated Y values, keyed by GetKey. ProcessPoints and
        ''' FinalizePoints do nothing for a key that is missing from valAORLx.
        ''' </summary>
        Private valAORLx As New SortedDictionary(Of String, Single)
        Private valAORUx As New SortedDictionary(Of String, Single)
        Private valPORLx As New SortedDictionary(Of String, Single)
        Private valPORUx As New SortedDictionary(Of String, Single)
        Private valAORLy As New SortedDictionary(Of String, Single)
        Private valAORUy As New SortedDictionary(Of String, Single)
        Private valPORLy As New SortedDictionary(Of String, Single)
        Private valPORUy As New SortedDictionary(Of String, Single)
        ''' <summary>
        ''' Four colours each, taken in turn through nextPORColor and nextAORColor, which wrap from
        ''' 3 back to 0.
        ''' </summary>
        Private PORColors() As Color = {Color.Chocolate, Color.DarkOrange, Color.LightSalmon, Color.BurlyWood}
        Private AORColors() As Color = {Color.DarkGreen, Color.ForestGreen, Color.LimeGreen, Color.Lime}
        ''' <summary>
        ''' The colour positions persist across FinalizeSeries calls and are not reset by Clear.
        ''' </summary>
        Private nextAORColor As Integer = 0
        Private nextPORColor As Integer = 0
        Friend Enum PumpSpeedEnum
            None = 0
            FullSpeed = 1
            MinSpeed = 2
        End Enum
        ''' <summary>
        ''' Empties all point and value dictionaries; the colour positions keep their values.
        ''' </summary>
        Friend Sub Clear()
            AORPointsL.Clear()
            PORPointsL.Clear()
            AORPointsU.Clear()
            PORPointsU.Clear()
            valAORLx.Clear()
            valAORUx.Clear()
            valPORLx.Clear()
            valPORUx.Clear()
            valAORLy.Clear()
            valAORUy.Clear()
            valPORLy.Clear()
            valPORUy.Clear()
        End Sub
        ''' <summary>
        ''' Builds the lookup key from the junction index plus speed and modification suffixes.
        ''' Examples: 12 with FullSpeed gives 12F, 12 with MinSpeed and Modified gives 12AM, and 12
        ''' with only Modified gives 12M. With no speed given and not modified, F is added when
        ''' SolveMod.GetPumpSpeed returns 1, so the key is either 12F or 12.
        ''' </summary>
        Public Function GetKey(JctIdX As Integer, PumpSpeed As PumpSpeedEnum, Modified As Boolean) As String
            Dim key As String = CStr(JctIdX)
            If PumpSpeed = PumpSpeedEnum.FullSpeed Then key &= "F"
            If PumpSpeed = PumpSpeedEnum.MinSpeed Then key &= "A"
            If Modified Then key &= "M"
            If PumpSpeed = PumpSpeedEnum.None And Modified = False Then
                ' Without an explicit speed, a pump that already runs at speed 1 shares its key
                ' with the FullSpeed case.
                If SolveMod.GetPumpSpeed(JctIdX, False) = 1 Then key &= "F"
            End If
            Return key
        End Function

        ''' <summary>
        ''' Called as a pump curve series grows. It looks at the last segment, from the second-last
        ''' point to the last, and where a stored limit X falls inside that segment it gets a Y from
        ''' CommonNumbers.Interpolate_Y. With only one point, the segment starts at (0, 0). Example:
        ''' last points at X 100 and 200 catch a limit at 150, while a limit at 250 waits for a
        ''' later call whose segment covers it.
        ''' </summary>
        Friend Sub ProcessPoints(PumpJctIndex As Integer, ds As DevExpress.XtraCharts.Series, PumpSpeed As PumpSpeedEnum, Modified As Boolean)
            Dim key As String = GetKey(PumpJctIndex, PumpSpeed, Modified)
            If valAORLx.ContainsKey(key) = False Then Exit Sub
            ' With no speed given, a pump whose speed is not 1 is skipped when
            ' EnableMisaVoFeatures is set.
            If PumpSpeed = PumpSpeedEnum.None And GlobalDeclarations.JctObj(PumpJctIndex).JPump.Speed <> 1 And GlobalDeclarations.EnableMisaVoFeatures = True Then
                Exit Sub
            End If
            Dim lx1 As Single = 0
            Dim ly1 As Single = 0
            Dim lx2 As Single = 0
            Dim ly2 As Single = 0
            Dim lx3 As Single = 0

            ' Each lookup assumes all eight value dictionaries hold the key. A missing entry
            ' throws, and the Catch skips the remaining limits for this call.
            Try


                If ds.Points.Count > 1 Then
                    lx1 = CSng(ds.Points.Item(ds.Points.Count - 2).NumericalArgument)
                    ly1 = CSng(ds.Points.Item(ds.Points.Count - 2).Values(0))
                Else
                    lx1 = 0
                    ly1 = 0
                End If

                If ds.Points.Count > 0 Then
                    lx2 = CSng(ds.Points.Item(ds.Points.Count - 1).NumericalArgument)
                    ly2 = CSng(ds.Points.Item(ds.Points.Count - 1).Values(0))


                    'AOR lower
                    If valAORLx(key) >= lx1 And valAORLx(key) <= lx2 Then
                        valAORLy(key) = CommonNumbers.Interpolate_Y(valAORLx(key), lx1, lx2, ly1, ly2)
                    End If

                    'AOR upper
                    If valAORUx(key) >= lx1 And valAORUx(key) <= lx2 Then
                        valAORUy(key) = CommonNumbers.Interpolate_Y(valAORUx(key), lx1, lx2, ly1, ly2)
                    End If

                    'POR lower
                    If valPORLx(key) >= lx1 And valPORLx(key) <= lx2 Then
                        valPORLy(key) = CommonNumbers.Interpolate_Y(valPORLx(key), lx1, lx2, ly1, ly2)
                    End If

                    'POR upper
                    If valPORUx(key) >= lx1 And valPORUx(key) <= lx2 Then
                        valPORUy(key) = CommonNumbers.Interpolate_Y(valPORUx(key), lx1, lx2, ly1, ly2)
                    End If

                End If

            Catch ex As Exception

            End Try


        End Sub

        ''' <summary>
        ''' Same as the series overload, but reads the curve from X and Y lists. Each list is
        ''' indexed from its own end, so the two must be the same length for the pairs to line up.
        ''' </summary>
        Friend Sub ProcessPoints(PumpJctIndex As Integer, XData As List(Of Single), YData As List(Of Single), PumpSpeed As PumpSpeedEnum, Modified As Boolean)
            Dim key As String = GetKey(PumpJctIndex, PumpSpeed, Modified)
            If valAORLx.ContainsKey(key) = False Then Exit Sub
            If PumpSpeed = PumpSpeedEnum.None And GlobalDeclarations.JctObj(PumpJctIndex).JPump.Speed <> 1 And GlobalDeclarations.EnableMisaVoFeatures = True Then
                Exit Sub
            End If
            Dim lx1 As Single = 0
            Dim ly1 As Single = 0
            Dim lx2 As Single = 0
            Dim ly2 As Single = 0
            Dim lx3 As Single = 0

            Try


                ' As in the other overload, a single point pairs with (0, 0) to form the first
                ' segment.
                If XData.Count > 1 Then
                    lx1 = XData.Item(XData.Count - 2)
                    ly1 = YData.Item(YData.Count - 2)
                Else
                    lx1 = 0
                    ly1 = 0
                End If

                If XData.Count > 0 Then
                    lx2 = XData.Item(XData.Count - 1)
                    ly2 = YData.Item(YData.Count - 1)


                    'AOR lower
                    If valAORLx(key) >= lx1 And valAORLx(key) <= lx2 Then
                        valAORLy(key) = CommonNumbers.Interpolate_Y(valAORLx(key), lx1, lx2, ly1, ly2)
                    End If

                    'AOR upper
                    If valAORUx(key) >= lx1 And valAORUx(key) <= lx2 Then
                        valAORUy(key) = CommonNumbers.Interpolate_Y(valAORUx(key), lx1, lx2, ly1, ly2)
                    End If

                    'POR lower
                    If valPORLx(key) >= lx1 And valPORLx(key) <= lx2 Then
                        valPORLy(key) = CommonNumbers.Interpolate_Y(valPORLx(key), lx1, lx2, ly1, ly2)
                    End If

                    'POR upper
                    If valPORUx(key) >= lx1 And valPORUx(key) <= lx2 Then
                        valPORUy(key) = CommonNumbers.Interpolate_Y(valPORUx(key), lx1, lx2, ly1, ly2)
                    End If

                End If

            Catch ex As Exception

            End Try


        End Sub

        ''' <summary>
        ''' Turns the four stored limit (X, Y) pairs for this key into chart points and files each
        ''' one into the per-junction dictionary for its limit. A point is kept only when both its X
        ''' and Y are above zero. If any value dictionary lacks the key, the lookup throws and
        ''' nothing is added.
        ''' </summary>
        Friend Sub FinalizePoints(PumpJctIndex As Integer, PumpSpeed As PumpSpeedEnum, Modified As Boolean)
            Try
                Dim idx As Integer = PumpJctIndex

                Dim key As String = GetKey(PumpJctIndex, PumpSpeed, Modified)
                If valAORLx.ContainsKey(key) = False Then Exit Sub
                Dim pt1 As New DevExpress.XtraCharts.SeriesPoint(valAORLx(key), {valAORLy(key)})            'AOR lower
                Dim pt2 As New DevExpress.XtraCharts.SeriesPoint(valAORUx(key), {valAORUy(key)})            'AOR upper
                Dim pt3 As New DevExpress.XtraCharts.SeriesPoint(valPORLx(key), {valPORLy(key)})            'POR lower
                Dim pt4 As New DevExpress.XtraCharts.SeriesPoint(valPORUx(key), {valPORUy(key)})            'POR upper
                Dim suffix As String = ""
                If Modified Then
                    suffix = "M"
                End If
                If PumpSpeed = PumpSpeedEnum.FullSpeed Then
                    suffix &= "F"
                ElseIf PumpSpeed = PumpSpeedEnum.MinSpeed Then
                    suffix &= "M"
                ElseIf PumpSpeed = PumpSpeedEnum.None And 1 = SolveMod.GetPumpSpeed(PumpJctIndex, False) Then
                    suffix &= "F"
                End If

                ' Inner dictionaries are created the first time each junction index is seen.
                If AORPointsL.ContainsKey(CStr(PumpJctIndex)) = False Then AORPointsL.Add(CStr(Math.Abs(PumpJctIndex)), New SortedDictionary(Of String, DevExpress.XtraCharts.SeriesPoint))
                If AORPointsU.ContainsKey(CStr(PumpJctIndex)) = False Then AORPointsU.Add(CStr(Math.Abs(PumpJctIndex)), New SortedDictionary(Of String, DevExpress.XtraCharts.SeriesPoint))
                If PORPointsL.ContainsKey(CStr(PumpJctIndex)) = False Then PORPointsL.Add(CStr(PumpJctIndex), New SortedDictionary(Of String, DevExpress.XtraCharts.SeriesPoint))
                If PORPointsU.ContainsKey(CStr(PumpJctIndex)) = False Then PORPointsU.Add(CStr(PumpJctIndex), New SortedDictionary(Of String, DevExpress.XtraCharts.SeriesPoint))

                Dim sKey As String
                ' The point key is a side letter, the GetKey key, X formatted to twenty
                ' zero-padded digits, the side letter again, and the suffix. The format rounds X
                ' to a whole number, so string order follows rising X within one key. Example: X
                ' 152.7 with key 12F and suffix F gives L12F00000000000000000153LF. Two points
                ' whose X values round to the same number share a key, and only the first is kept.
                sKey = "L" & key & Format(pt1.NumericalArgument, "00000000000000000000") & "L" & suffix
                If AORPointsL(CStr(idx)).ContainsKey(sKey) = False Then
                    ' The X and Y test drops limits that were never interpolated or that lie at
                    ' the origin.
                    If pt1.NumericalArgument > 0 And pt1.Values(0) > 0 Then AORPointsL(CStr(idx)).Add(sKey, pt1)
                End If

                sKey = "U" & key & Format(pt2.NumericalArgument, "00000000000000000000") & "U" & suffix
                If AORPointsU(CStr(idx)).ContainsKey(sKey) = False Then
                    If pt2.NumericalArgument > 0 And pt2.Values(0) > 0 Then AORPointsU(CStr(idx)).Add(sKey, pt2)
                End If
                sKey = "L" & key & Format(pt3.NumericalArgument, "00000000000000000000") & "L" & suffix
                If PORPointsL(CStr(idx)).ContainsKey(sKey) = False Then
                    If pt3.NumericalArgument > 0 And pt3.Values(0) > 0 Then PORPointsL(CStr(idx)).Add(sKey, pt3)
                End If

                sKey = "U" & key & Format(pt4.NumericalArgument, "00000000000000000000") & "U" & suffix
                If PORPointsU(CStr(idx)).ContainsKey(sKey) = False Then
                    If pt4.NumericalArgument > 0 And pt4.Values(0) > 0 Then PORPointsU(CStr(idx)).Add(sKey, pt4)
                End If

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Builds AOR series and then POR series for each pump in pumplist whose flag is set,
        ''' looking up points by mpump.index. Lower points are added in key order while the largest
        ''' X is tracked. If any upper point lies to the left of that X, lower and upper become
        ''' separate LOWER and UPPER series. Otherwise one series carries the lower points, a NaN
        ''' break point at the last lower X, and then the upper points. Empty series are dropped,
        ''' and each kept series passes through CheckAORPORSeriesOrder.
        ''' </summary>
        Friend Function FinalizeSeries(pumplist As GraphMultiPumps) As List(Of DevExpress.XtraCharts.Series)
            Dim ListOfSeries As New List(Of DevExpress.XtraCharts.Series)
            Dim dx As Single = 0
            ' dx and maxX are shared across pumps. maxX is reset for each pump, but dx keeps the
            ' last X of an earlier pump when the current pump has no lower points.
            Dim maxX As Single = 0

            For Each mpump As GraphMultiPump In pumplist

                If mpump.showAOR = True Then
                    Dim dsAOR_Lo As DevExpress.XtraCharts.Series = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
                    Dim dsAOR_Up As DevExpress.XtraCharts.Series = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
                    Dim idx As Integer = mpump.index
                    Dim tag As Integer = mpump.Tag

                    'AOR lower
                    Dim performsSplitting As Boolean = False
                    maxX = 0
                    If AORPointsL.ContainsKey(CStr(idx)) = True Then
                        For Each ptAORLo In AORPointsL(CStr(idx)).Values     'sort the series
                            GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(dsAOR_Lo, ptAORLo.Argument, ptAORLo.Values(0), False)
                            dx = ptAORLo.Argument
                            If dx > maxX Then maxX = dx
                        Next ptAORLo
                    End If
                    If AORPointsU.ContainsKey(CStr(idx)) = True Then
                        For Each ptAORup In AORPointsU(CStr(idx)).Values    'sort the series
                            ' Example: lower points reaching X 300 plus an upper point at X 250
                            ' cause splitting, while upper points at 320 and 400 keep a single
                            ' series.
                            If ptAORup.Argument < maxX Then
                                performsSplitting = True
                            End If
                        Next ptAORup
                    End If


                    'define AOR upper OR lower
                    If performsSplitting = True Then 'Upper AOR point has lower X value than highest point on lower AOR curve so will be bisected
                        dsAOR_Lo.Tag = "AOR LOWER" & CStr(tag)
                        dsAOR_Lo.LegendText = CStr(tag) & ":AOR LOWER"
                        dsAOR_Up.Tag = "AOR UPPER" & CStr(tag)
                        dsAOR_Up.LegendText = CStr(tag) & ":AOR UPPER"

                        'AOR upper
                        If AORPointsU.ContainsKey(CStr(idx)) = True Then
                            For Each ptAORup As DevExpress.XtraCharts.SeriesPoint In AORPointsU(CStr(idx)).Values     'sort the series
                                GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(dsAOR_Up, ptAORup.Argument, ptAORup.Values(0), False)
                            Next ptAORup
                        End If

                        CType(dsAOR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = AORColors(nextAORColor)
                        CType(dsAOR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot
                        CType(dsAOR_Up.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = AORColors(nextAORColor)
                        CType(dsAOR_Up.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot

                        ' A split series with no points is left out of the result.
                        If dsAOR_Lo.Points.Count > 0 Then ListOfSeries.Add(dsAOR_Lo)
                        If dsAOR_Up.Points.Count > 0 Then ListOfSeries.Add(dsAOR_Up)
                    Else
                        dsAOR_Lo.Tag = "AOR" & CStr(tag)
                        dsAOR_Lo.LegendText = CStr(tag) & ":AOR"
                        If AORPointsU.ContainsKey(CStr(idx)) = True Then
                            If AORPointsU(CStr(idx)).Count > 0 Then
                                ' The NaN point ends the lower run so that no line joins it to the
                                ' upper run. CheckAORPORSeriesOrder later moves this point onto
                                ' the X of the point before it.
                                GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(dsAOR_Lo, dx, Single.NaN, False)
                                For Each ptAORup As DevExpress.XtraCharts.SeriesPoint In AORPointsU(CStr(idx)).Values    'sort the series
                                    GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(dsAOR_Lo, ptAORup.Argument, ptAORup.Values(0), False)
                                Next ptAORup
                            End If
                        End If
                        CType(dsAOR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = AORColors(nextAORColor)
                        CType(dsAOR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot

                        If dsAOR_Lo.Points.Count > 0 Then ListOfSeries.Add(dsAOR_Lo)
                    End If

                End If

                ' The colour position advances for every pump, whether shown or not, so a pump's
                ' colour depends on its place in pumplist and on the position left by earlier
                ' calls.
                nextAORColor = nextAORColor + 1
                If nextAORColor > 3 Then nextAORColor = 0

            Next mpump
            ' The POR pass repeats the AOR steps with the POR dictionaries and colours. Because it
            ' walks pumplist a second time, all AOR series come before all POR series in the
            ' result.
            For Each mpump As GraphMultiPump In pumplist
                If mpump.showPOR = True Then
                    Dim ds_POR_Lo As DevExpress.XtraCharts.Series = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
                    Dim ds_POR_Up As DevExpress.XtraCharts.Series = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
                    Dim idx As Integer = mpump.index
                    Dim tag As Integer = mpump.Tag


                    'POR Lower
                    Dim performsSplitting As Boolean = False

                    maxX = 0
                    If PORPointsL.ContainsKey(CStr(idx)) = True Then
                        For Each ptPORLo In PORPointsL(CStr(idx)).Values     'sort the series
                            GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ds_POR_Lo, ptPORLo.Argument, ptPORLo.Values(0), False)
                            dx = ptPORLo.Argument
                            If dx > maxX Then maxX = dx
                        Next ptPORLo
                    End If
                    If PORPointsU.ContainsKey(CStr(idx)) = True Then
                        For Each ptPORup In PORPointsU(CStr(idx)).Values    'sort the series
                            If ptPORup.Argument < maxX Then
                                performsSplitting = True
                            End If
                        Next ptPORup
                    End If

                    If performsSplitting = True Then 'Upper POR point has lower X value than highest point on lower POR curve so will be bisected
                        ds_POR_Lo.Tag = "POR LOWER" & CStr(tag)
                        ds_POR_Lo.LegendText = CStr(tag) & ":POR LOWER"
                        ds_POR_Up.Tag = "POR UPPER" & CStr(tag)
                        ds_POR_Up.LegendText = CStr(tag) & ":POR UPPER"
                        If PORPointsU.ContainsKey(CStr(idx)) = True Then
                            For Each ptPORup As DevExpress.XtraCharts.SeriesPoint In PORPointsU(CStr(idx)).Values    'sort the series
                                GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ds_POR_Up, ptPORup.Argument, ptPORup.Values(0), False)
                            Next ptPORup
                        End If
                        CType(ds_POR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = PORColors(nextPORColor)
                        CType(ds_POR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot
                        CType(ds_POR_Up.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = PORColors(nextPORColor)
                        CType(ds_POR_Up.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot

                        If ds_POR_Lo.Points.Count > 0 Then ListOfSeries.Add(ds_POR_Lo)
                        If ds_POR_Up.Points.Count > 0 Then ListOfSeries.Add(ds_POR_Up)
                    Else
                        ds_POR_Lo.Tag = "POR" & CStr(tag)
                        ds_POR_Lo.LegendText = CStr(tag) & ":POR"
                        If PORPointsU.ContainsKey(CStr(idx)) = True Then
                            If PORPointsU(CStr(idx)).Count > 0 Then
                                GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ds_POR_Lo, dx, Single.NaN, False)
                                For Each ptPORup As DevExpress.XtraCharts.SeriesPoint In PORPointsU(CStr(idx)).Values    'sort the series
                                    GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ds_POR_Lo, ptPORup.Argument, ptPORup.Values(0), False)
                                Next ptPORup
                            End If
                        End If

                        CType(ds_POR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = PORColors(nextPORColor)
                        CType(ds_POR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot

                        If ds_POR_Lo.Points.Count > 0 Then ListOfSeries.Add(ds_POR_Lo)
                    End If


                End If

                nextPORColor = nextPORColor + 1
                If nextPORColor > 3 Then nextPORColor = 0


            Next mpump
            ' CheckAORPORSeriesOrder catches its own failures and returns the series unchanged;
            ' this Catch guards only the loop.
            Try
                For i As Integer = 0 To ListOfSeries.Count - 1
                    ListOfSeries.Item(i) = CheckAORPORSeriesOrder(ListOfSeries.Item(i))
                Next i
            Catch ex As Exception

            End Try

            Return ListOfSeries
        End Function

        ''' <summary>
        ''' Overload for pump-versus-system graphs, keyed by junction tag. Each tag is mapped to its
        ''' junction index with JctIndexFromTag before lookup. Labels take the form "Pump
        ''' J&lt;tag&gt; AOR". A combined AOR series is drawn solid with thickness 2 and
        ''' antialiasing, while split AOR series and all POR series keep the dash-dot-dot style.
        ''' </summary>
        Friend Function FinalizeSeries(PumpCurveSetByTag As Dictionary(Of Integer, AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveSeriesSet)) As List(Of DevExpress.XtraCharts.Series)
            Dim ListOfSeries As New List(Of DevExpress.XtraCharts.Series)
            Dim dx As Single = 0
            Dim maxX As Single = 0

            For Each itag As Integer In PumpCurveSetByTag.Keys
                If PumpCurveSetByTag(itag).ShowAOR = True Then
                    Dim dsAOR_Lo As DevExpress.XtraCharts.Series = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
                    Dim dsAOR_Up As DevExpress.XtraCharts.Series = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
                    ' Point dictionaries are keyed by junction index, not tag, so the mapping must
                    ' agree with the index used in FinalizePoints.
                    Dim idx As Integer = JctIndexFromTag(itag)
                    Dim tag As Integer = itag

                    'AOR lower
                    Dim performsSplitting As Boolean = False
                    maxX = 0
                    If AORPointsL.ContainsKey(CStr(idx)) = True Then
                        For Each ptAORLo In AORPointsL(CStr(idx)).Values     'sort the series
                            GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(dsAOR_Lo, ptAORLo.Argument, ptAORLo.Values(0), False)
                            dx = ptAORLo.Argument
                            If dx > maxX Then maxX = dx
                        Next ptAORLo
                    End If
                    If AORPointsU.ContainsKey(CStr(idx)) = True Then
                        For Each ptAORup In AORPointsU(CStr(idx)).Values     'sort the series
                            If ptAORup.Argument < maxX Then
                                performsSplitting = True
                            End If
                        Next ptAORup
                    End If


                    'define AOR upper OR lower
                    If performsSplitting = True Then 'Upper AOR point has lower X value than highest point on lower AOR curve so will be bisected
                        dsAOR_Lo.Tag = "Pump J" & CStr(tag) & " AOR Lower"
                        dsAOR_Lo.LegendText = "Pump J" & CStr(tag) & " AOR Lower"
                        dsAOR_Up.Tag = "Pump J" & CStr(tag) & " AOR Upper"
                        dsAOR_Up.LegendText = "Pump J" & CStr(tag) & " AOR Upper"

                        'AOR upper
                        If AORPointsU.ContainsKey(CStr(idx)) = True Then
                            For Each ptAORup As DevExpress.XtraCharts.SeriesPoint In AORPointsU(CStr(idx)).Values     'sort the series
                                GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(dsAOR_Up, ptAORup.Argument, ptAORup.Values(0), False)
                            Next ptAORup
                        End If

                        CType(dsAOR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = AORColors(nextAORColor)
                        CType(dsAOR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot
                        CType(dsAOR_Up.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = AORColors(nextAORColor)
                        CType(dsAOR_Up.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot

                        If dsAOR_Lo.Points.Count > 0 Then ListOfSeries.Add(dsAOR_Lo)
                        If dsAOR_Up.Points.Count > 0 Then ListOfSeries.Add(dsAOR_Up)
                    Else
                        dsAOR_Lo.Tag = "Pump J" & CStr(tag) & " AOR"
                        dsAOR_Lo.LegendText = "Pump J" & CStr(tag) & " AOR"
                        If AORPointsU.ContainsKey(CStr(idx)) = True Then
                            If AORPointsU(CStr(idx)).Count > 0 Then
                                ' Same NaN break as in the other overload, placed at the last
                                ' lower X.
                                GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(dsAOR_Lo, dx, Single.NaN, False)
                                For Each ptAORup As DevExpress.XtraCharts.SeriesPoint In AORPointsU(CStr(idx)).Values    'sort the series
                                    GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(dsAOR_Lo, ptAORup.Argument, ptAORup.Values(0), False)
                                Next ptAORup
                            End If
                        End If
                        Dim view As DevExpress.XtraCharts.SwiftPlotSeriesView
                        view = CType(dsAOR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView)
                        view.Color = AORColors(nextAORColor)
                        view.LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                        view.LineStyle.Thickness = 2
                        view.Antialiasing = True
                        view = Nothing

                        If dsAOR_Lo.Points.Count > 0 Then ListOfSeries.Add(dsAOR_Lo)
                    End If

                End If

                ' As in the other overload, the colour advances for every tag, including tags
                ' whose AOR is hidden.
                nextAORColor = nextAORColor + 1
                If nextAORColor > 3 Then nextAORColor = 0

            Next

            ' POR pass over the same tags, run after all AOR series so the POR series follow them
            ' in the list.
            For Each itag As Integer In PumpCurveSetByTag.Keys
                If PumpCurveSetByTag(itag).ShowPOR = True Then
                    Dim ds_POR_Lo As DevExpress.XtraCharts.Series = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
                    Dim ds_POR_Up As DevExpress.XtraCharts.Series = GlobalDeclarations.FORMGraph.GraphSeriesSwiftNew()
                    Dim idx As Integer = JctIndexFromTag(itag)
                    Dim tag As Integer = itag


                    'POR Lower
                    Dim performsSplitting As Boolean = False

                    maxX = 0
                    If PORPointsL.ContainsKey(CStr(idx)) = True Then
                        For Each ptPORLo In PORPointsL(CStr(idx)).Values     'sort the series
                            GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ds_POR_Lo, ptPORLo.Argument, ptPORLo.Values(0), False)
                            dx = ptPORLo.Argument
                            If dx > maxX Then maxX = dx
                        Next ptPORLo
                    End If
                    If PORPointsU.ContainsKey(CStr(idx)) = True Then
                        For Each ptPORup In PORPointsU(CStr(idx)).Values     'sort the series
                            If ptPORup.Argument < maxX Then
                                performsSplitting = True
                            End If
                        Next ptPORup
                    End If

                    If performsSplitting = True Then 'Upper POR point has lower X value than highest point on lower POR curve so will be bisected
                        ds_POR_Lo.Tag = "Pump J" & CStr(tag) & " POR Lower"
                        ds_POR_Lo.LegendText = "Pump J" & CStr(tag) & " POR Lower"
                        ds_POR_Up.Tag = "Pump J" & CStr(tag) & " POR Upper"
                        ds_POR_Up.LegendText = "Pump J" & CStr(tag) & " POR Upper"
                        If PORPointsU.ContainsKey(CStr(idx)) = True Then
                            For Each ptPORup As DevExpress.XtraCharts.SeriesPoint In PORPointsU(CStr(idx)).Values    'sort the series
                                GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ds_POR_Up, ptPORup.Argument, ptPORup.Values(0), False)
                            Next ptPORup
                        End If
                        CType(ds_POR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = PORColors(nextPORColor)
                        CType(ds_POR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot
                        CType(ds_POR_Up.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = PORColors(nextPORColor)
                        CType(ds_POR_Up.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot

                        If ds_POR_Lo.Points.Count > 0 Then ListOfSeries.Add(ds_POR_Lo)
                        If ds_POR_Up.Points.Count > 0 Then ListOfSeries.Add(ds_POR_Up)
                    Else
                        ds_POR_Lo.Tag = "Pump J" & CStr(tag) & " POR"
                        ds_POR_Lo.LegendText = "Pump J" & CStr(tag) & " POR"
                        If PORPointsU.ContainsKey(CStr(idx)) = True Then
                            If PORPointsU(CStr(idx)).Count > 0 Then
                                GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ds_POR_Lo, dx, Single.NaN, False)
                                For Each ptPORup As DevExpress.XtraCharts.SeriesPoint In PORPointsU(CStr(idx)).Values    'sort the series
                                    GlobalDeclarations.FORMGraph.GraphSeriesAddPoint(ds_POR_Lo, ptPORup.Argument, ptPORup.Values(0), False)
                                Next ptPORup
                            End If
                        End If

                        CType(ds_POR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).Color = PORColors(nextPORColor)
                        CType(ds_POR_Lo.View, DevExpress.XtraCharts.SwiftPlotSeriesView).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.DashDotDot

                        If ds_POR_Lo.Points.Count > 0 Then ListOfSeries.Add(ds_POR_Lo)
                    End If


                End If

                nextPORColor = nextPORColor + 1
                If nextPORColor > 3 Then nextPORColor = 0


            Next
            Try
                For i As Integer = 0 To ListOfSeries.Count - 1
                    ListOfSeries.Item(i) = CheckAORPORSeriesOrder(ListOfSeries.Item(i))
                Next i
            Catch ex As Exception

            End Try

            Return ListOfSeries
        End Function

    End Class

    ''' <summary>
    ''' Backing list for DefaultSeriesByKey. The setter replaces the whole list rather than copying
    ''' items into it.
    ''' </summary>
    Private _DefaultSeriesByKey As New List(Of SeriesByKey)
    Friend Property DefaultSeriesByKey As List(Of SeriesByKey)
        Get
            Return _DefaultSeriesByKey
        End Get
        Set
            _DefaultSeriesByKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Line style record for a series identified by Key: colour, thickness and dash style, all set
    ''' by the constructor.
    ''' </summary>
    Friend Class SeriesByKey
        Friend Property Key As String
        Friend Property LineColor As System.Drawing.Color
        Friend LineThick As Integer = 1
        Friend LineDashStyle As DevExpress.XtraCharts.DashStyle
        Public Sub New(sKey As String, sLineColor As System.Drawing.Color, iLineThick As Integer, oLineDashStyle As DevExpress.XtraCharts.DashStyle)
            Key = sKey
            LineColor = sLineColor
            LineThick = iLineThick
            LineDashStyle = oLineDashStyle
        End Sub
    End Class

    ''' <summary>
    ''' Holds one GraphExport per graph in the stack of graph, numbered from 1 in GetGraphs order,
    ''' all under the same node name.
    ''' </summary>
    Friend Class GraphExports
        Inherits List(Of GraphExport)
        Public Sub New(NodeName As String, graph As Graph_UC)
            Dim idx As Integer = 1
            For Each gr As Graph_UC In graph.GetGraphs
                Me.Add(New GraphExport(NodeName, idx, gr))
                idx += 1
            Next gr
        End Sub
        ''' <summary>
        ''' Joins the text of each graph with a line break. With no graphs, str is never assigned
        ''' and Nothing is returned.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As String
            For Each gr As GraphExport In Me
                str &= gr.ToString & vbCrLf
            Next gr
            Return str
        End Function
    End Class

    ''' <summary>
    ''' Snapshot of one graph's titles, axis parameters, units and visible series, taken in the
    ''' constructor.
    ''' </summary>
    Friend Class GraphExport
        Friend Property GraphIndex As Integer = 0
        Friend Property Name As String = ""
        Friend Property Title As String = ""
        Friend Property TitleX As String = ""
        Friend Property TitleY As String = ""
        Friend Property TitleY2 As String = ""
        Friend Property UnitsX As String = ""
        Friend Property UnitsY As String = ""
        Friend Property UnitsY2 As String = ""
        Friend Property Series As New List(Of GraphExportSeries)
        Friend Property ParameterX As String = ""
        Friend Property ParameterY As String = ""
        Friend Property ParameterY2 As String = ""


        ''' <summary>
        ''' Titles come from the axis title text. Parameters and units are parsed from the title Tag
        ''' strings, and units lose one pair of surrounding parentheses. Each visible series except
        ''' the one named Junctions is exported with the secondary axis labels when its view uses
        ''' SwiftPlotDiagramSecondaryAxisY, and with the primary Y labels otherwise. A title Tag of
        ''' Nothing, or a series view that is not a SwiftPlotSeriesView, throws here because neither
        ''' step is guarded.
        ''' </summary>
        Public Sub New(NodeName As String, idx As Integer, graph As Graph_UC)
            Name = NodeName
            GraphIndex = idx
            Title = graph.GraphHeader.Text
            TitleX = graph.GraphTitleGetParm(graph.GraphAxisX.Title.Text)
            TitleY = graph.GraphTitleGetParm(graph.GraphAxisY.Title.Text)
            TitleY2 = graph.GraphTitleGetParm(graph.GraphAxisY2.Title.Text)
            ParameterX = graph.GraphTitleGetParm(graph.GraphAxisX.Title.Tag.ToString)
            ParameterY = graph.GraphTitleGetParm(graph.GraphAxisY.Title.Tag.ToString)
            ParameterY2 = graph.GraphTitleGetParm(graph.GraphAxisY2.Title.Tag.ToString)
            UnitsX = RemoveParens(graph.GraphTitleGetUnits(graph.GraphAxisX.Title.Tag.ToString))
            UnitsY = RemoveParens(graph.GraphTitleGetUnits(graph.GraphAxisY.Title.Tag.ToString))
            UnitsY2 = RemoveParens(graph.GraphTitleGetUnits(graph.GraphAxisY2.Title.Tag.ToString))

            For Each ser As DevExpress.XtraCharts.Series In graph.GRA_Data.Series
                If ser.Visible = True And ser.Name <> "Junctions" Then
                    If TypeOf CType(ser.View, DevExpress.XtraCharts.SwiftPlotSeriesView).AxisY Is DevExpress.XtraCharts.SwiftPlotDiagramSecondaryAxisY Then
                        Series.Add(New GraphExportSeries(GraphIndex, ser, Graph_UC.GraphAreaEnum.YAxis2, ParameterX, ParameterY2, UnitsX, UnitsY2))
                    Else
                        Series.Add(New GraphExportSeries(GraphIndex, ser, Graph_UC.GraphAreaEnum.YAxis, ParameterX, ParameterY, UnitsX, UnitsY))
                    End If
                End If
            Next ser
        End Sub

        ''' <summary>
        ''' Trims the text, then drops at most one leading "(" and one trailing ")". Examples: "
        ''' (ft) " gives "ft", "(m3/s" gives "m3/s", and "()" gives an empty string.
        ''' </summary>
        Public Function RemoveParens(ByVal str As String) As String
            str = str.Trim
            If str.Length > 0 Then
                If str.StartsWith("(") Then
                    str = str.Substring(1)
                End If
            End If
            If str.Length > 0 Then
                If str.EndsWith(")") Then
                    str = str.Substring(0, str.Length - 1)
                End If
            End If
            Return str
        End Function
        ''' <summary>
        ''' Multi-line dump: node, index, titles and units, a blank line, then each series' own
        ''' dump.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As String
            str &= "Node: " & Me.Name & vbCrLf
            str &= "Graph Index: " & Me.GraphIndex & vbCrLf
            str &= "Title: " & Me.Title & vbCrLf
            str &= "X: " & Me.TitleX & vbCrLf
            str &= "Y: " & Me.TitleY & vbCrLf
            str &= "Y2: " & Me.TitleY2 & vbCrLf
            str &= "Units X: " & Me.UnitsX & vbCrLf
            str &= "Units Y: " & Me.UnitsY & vbCrLf
            str &= "Units Y2: " & Me.UnitsY2 & vbCrLf & vbCrLf


            For Each s As GraphExportSeries In Me.Series
                str &= s.ToString & vbCrLf
            Next s

            Return str
        End Function


    End Class

    ''' <summary>
    ''' Points of one chart series keyed by their index in the source series, together with legend,
    ''' axis, parameter and unit labels.
    ''' </summary>
    Friend Class GraphExportSeries
        Inherits SortedDictionary(Of Integer, PointF)
        Friend Property GraphIndex As Integer
        Friend Property Legend As String
        Friend Property ParameterX As String
        Friend Property ParameterY As String
        Friend Property UnitsX As String
        Friend Property UnitsY As String
        Friend Property Axis As Graph_UC.GraphAreaEnum

        Public Sub New(idx As Integer, series As DevExpress.XtraCharts.Series, eAxis As Graph_UC.GraphAreaEnum, ParamX As String, ParamY As String, sUnitsX As String, sUnitsY As String)
            GraphIndex = idx
            Legend = series.LegendText
            Axis = eAxis
            ParameterX = ParamX
            ParameterY = ParamY
            UnitsX = sUnitsX
            UnitsY = sUnitsY

            ' Keys keep the source index, so skipped points leave gaps instead of renumbering. A
            ' series without a Tag exports no points.
            For i As Integer = 0 To series.Points.Count - 1
                If series.Tag Is Nothing Then Continue For
                ' In AOR and POR series, points with a value of 0 are left out. NaN break points
                ' stay, because NaN never equals 0.
                If (series.Tag.ToString.Contains("AOR") Or series.Tag.ToString.Contains("POR")) And series.Points(i).Values(0) = 0 Then
                Else
                    Me.Add(i, New PointF(CType(series.Points(i).NumericalArgument, Single), CType(series.Points(i).Values(0), Single)))
                End If
            Next i
        End Sub

        ''' <summary>
        ''' Returns this instance itself, so changes made by the caller affect the export.
        ''' </summary>
        Friend Function GetSeriesValues() As SortedDictionary(Of Integer, PointF)
            Return Me
        End Function

        ''' <summary>
        ''' Dump layout: index and legend on separate lines, then units and axis on one line, then
        ''' one "index, point" line per stored point in key order.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim str As String = "Graph Index: " & Me.GraphIndex & vbCrLf
            str &= "Legend: " & Me.Legend & vbCrLf
            str &= UnitsX & ", " & UnitsY & ", " & Me.Axis.ToString & vbCrLf
            For Each idx As Integer In Me.Keys
                str &= idx & ", " & Me.Item(idx).ToString & vbCrLf
            Next idx
            Return str
        End Function
    End Class
End Module
