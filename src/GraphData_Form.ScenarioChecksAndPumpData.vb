' Checks whether each scenario selected for a multi-scenario graph can be drawn beside the current
' scenario, and builds the pump list shown in the pump graph controls. SetupScenarios runs
' ScenarioCheck for every selected scenario. ScenarioCheck compares stop times, analysis type,
' pipe and junction presence, and section data, and appends a message to FORMGraph.ErrorMessages
' for each problem it finds. The scenarios that pass, plus the current scenario, are copied into
' FORMGraph.ScenarioIDXsExisting. For pumps, SetupPumpData fills PumpData and then calls
' UpdatePumpFlowData. UpdatePumpListBox reads PumpData and pushes one sorted tag-to-text list into
' the single list, the checked list and the tree.
Option Compare Text

Imports DevExpress.XtraCharts
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Windows.Forms
Imports System.IO
Imports DevExpress.XtraCharts.Native
Imports System.Drawing.Imaging

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Converts the current StopTime to seconds by multiplying it by the factor for
    ''' TransientControl.TimeUnits. Returns True only when scenario IDX's stored StopTimeSeconds is
    ''' strictly greater. Example: StopTime 2 in minutes gives 2 × 60 = 120 s, so a stored 150 s
    ''' returns True. Any exception, such as no info entry for IDX, returns False.
    ''' </summary>
    Function IsOtherScenarioStopTimeLonger(IDX As Integer) As Boolean

        Try

            Dim SameTime As Boolean
            Dim UnitsFactor = Units_Mod.Convert_To_seconds(TransientControl.TimeUnits)

            If FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(IDX).StopTimeSeconds > TransientControl.StopTime * UnitsFactor Then
                SameTime = True
            Else
                SameTime = False
            End If

            Return SameTime


        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Mirror of the longer-time test using a strict less-than. When both stop times are equal,
    ''' both functions return False, so ScenarioCheck adds no animation note for that scenario.
    ''' </summary>
    Function IsOtherScenarioStopTimeShorter(IDX As Integer) As Boolean

        Try

            Dim SameTime As Boolean
            Dim UnitsFactor = Units_Mod.Convert_To_seconds(TransientControl.TimeUnits)

            If FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(IDX).StopTimeSeconds < TransientControl.StopTime * UnitsFactor Then
                SameTime = True
            Else
                SameTime = False
            End If

            Return SameTime


        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Picks the per-scenario dictionary of junctions or pipes for objectType. It then tests each
    ''' tag in checklist as a key of that scenario's inner dictionary. Missing tags come back as
    ''' "J"/"P"-prefixed text separated by commas. An empty string means every tag was found. An
    ''' unsupported objectType returns "Error", which callers treat as a failure because it is not
    ''' empty.
    ''' </summary>
    Function TransientOutInfoObjectCheck(ScenarioIDX As Integer, objectType As TransObjTypeEnum, checklist As List(Of Integer)) As String

        Try

            Dim errorString = ""

            Dim objectSource As Dictionary(Of Integer, Dictionary(Of Integer, Integer))
            Dim objectString As String

            Select Case objectType
                Case TransObjTypeEnum.TransObjTypeJct
                    objectSource = FORMGraph.GraphGrTransObj.TransOutInfoJcts
                    objectString = "J"
                Case TransObjTypeEnum.TransObjTypePipe
                    objectSource = FORMGraph.GraphGrTransObj.TransOutInfoPipes
                    objectString = "P"
                Case Else
                    Return "Error"
            End Select

            ' Tags are checked in list order, so a tag listed twice is reported twice.
            For Each item In checklist
                If Not objectSource(ScenarioIDX).ContainsKey(item) Then
                    errorString = errorString & objectString & item & ", "
                End If
            Next

            ' Drops the trailing ", " left by the loop. Example: pipes 3 and 7 missing gives "P3,
            ' P7, ", which becomes "P3, P7".
            If errorString <> "" Then
                errorString = errorString.Substring(0, errorString.Length - 2)
            End If

            Return errorString
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Returns True when scenario idx may be graphed with the current scenario. Each failure
    ''' appends a message to FORMGraph.ErrorMessages and returns False. The checks run in this
    ''' order: index range, output file present, time parameters, then object checks chosen by
    ''' FormUsageType.
    ''' </summary>
    Function ScenarioCheck(idx As Integer, CheckTimeDifferences As Boolean, CheckSectionDifferences As Boolean, Optional isAnimation As Boolean = False) As Boolean

        ' Only the upper bound is tested; an idx equal to NumScenarios passes.
        If idx > ScenarioMgr.NumScenarios Then
            FORMGraph.ErrorMessages.Add("One of the selected scenarios for this graph list item does not exist. " & ControlChars.NewLine & "     0 - Check the scenario list for this multi-scenario graph.")
            Return False
        Else
        End If


        If CommonFiles.FileExists(ScenarioMgr.Scenario(idx).TransientOutputFileNameFullPath) Then

            ' Called before the time and object checks below, which read FORMGraph.GraphGrTransObj
            ' info indexed by idx.
            TransientOutInfoAdd(idx)

            ' The current scenario is never compared with itself. A time mismatch rejects the
            ' scenario only when CheckTimeDifferences is set. Otherwise the scenario stays
            ' accepted, and only an animation adds a note.
            If idx <> ScenarioMgr.CurrentNumber AndAlso Not DoesTransFileMatchCurrentTimeParams(idx) Then
                If CheckTimeDifferences Then
                    FORMGraph.ErrorMessages.Add("Transient start/stop time or time step does not match for the scenarios: " & ControlChars.NewLine & "     " & idx & "")
                    Return False
                Else
                    ' These notes are informational; the function can still return True.
                    If isAnimation Then
                        If IsOtherScenarioStopTimeLonger(idx) Then
                            FORMGraph.ErrorMessages.Add("Note: The following scenarios have transient stop time longer than the currently loaded scenario. The animation will only show the current scenario time range: " & ControlChars.NewLine & "     " & idx & "")
                        ElseIf IsOtherScenarioStopTimeShorter(idx) Then
                            FORMGraph.ErrorMessages.Add("Note: The following scenarios have transient stop time shorter than the currently loaded scenario. The animation will stop for these scenarios once their stop time is reached: " & ControlChars.NewLine & "     " & idx & "")
                        End If
                    End If
                End If
            Else
            End If
            ' AbortGen collects failures so that both the pipe message and the junction message
            ' can be reported before returning False.
            Dim errorCheckString As String = "", AbortGen As Boolean = False
            Dim pipelist As New List(Of Integer)
            Dim jctlist As New List(Of Integer)

            Select Case Me.FormUsageType
                Case formusageEnum.formusageGraphProfile

                    ' Profile graphs take every pipe and junction tag from GraphGrTransObj(0),
                    ' using 1-based loops.
                    For i = 1 To FORMGraph.GraphGrTransObj(0).NumPipes
                        pipelist.Add(FORMGraph.GraphGrTransObj(0).PipeTag(i))
                    Next

                    For i = 1 To FORMGraph.GraphGrTransObj(0).NumJcts
                        jctlist.Add(FORMGraph.GraphGrTransObj(0).JctTag(i))
                    Next

                    errorCheckString = TransientOutInfoObjectCheck(idx, TransObjTypeEnum.TransObjTypePipe, pipelist)
                    If errorCheckString <> "" Then
                        FORMGraph.ErrorMessages.Add("Pipes do not exist in scenarios: " & ControlChars.NewLine & "     " & idx & " - Pipes: " & errorCheckString & "")
                        AbortGen = True
                    End If

                    errorCheckString = TransientOutInfoObjectCheck(idx, TransObjTypeEnum.TransObjTypeJct, jctlist)
                    If errorCheckString <> "" Then
                        FORMGraph.ErrorMessages.Add("Junctions do not exist in scenarios: " & ControlChars.NewLine & "     " & idx & " - Junctions: " & errorCheckString & "")
                        AbortGen = True
                    End If

                    ' Once an object is missing, the analysis-type comparison is skipped.
                    ' Otherwise a scenario is rejected when exactly one of its XTSFlag and
                    ' FORMMDI.AnalysisType is steady state.
                    If AbortGen Then
                    ElseIf FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(idx).XTSFlag = analysisTypeEnum.analysisTypeSteady And FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then
                        AbortGen = True
                        FORMGraph.ErrorMessages.Add("Analysis Type is Steady State for scenarios: " & ControlChars.NewLine & "     " & idx & "")
                    ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady And FORMGraph.GraphGrTransObj.TransOutInfoTransientInfo(idx).XTSFlag <> analysisTypeEnum.analysisTypeSteady Then
                        AbortGen = True
                        FORMGraph.ErrorMessages.Add("Analysis Type is not Steady State for scenarios: " & ControlChars.NewLine & "     " & idx & "")
                    ElseIf AbortGen Then
                    Else
                        ' The section comparison runs only on request and only after all earlier
                        ' profile checks passed. It passes False as the third argument.
                        If CheckSectionDifferences Then
                            errorCheckString = TransientOutInfoPipeSectionCheck(idx, pipelist, False)
                            If errorCheckString <> "" Then
                                FORMGraph.ErrorMessages.Add("Section information differs for scenarios: " & ControlChars.NewLine & "     " & idx & " (Pipes: " & errorCheckString & ")")
                                AbortGen = True
                            End If
                        End If
                    End If

                ' Force data usage runs no object checks; in VB an empty Case does not fall into
                ' the next Case.
                Case formusageEnum.formusageTransientWHForceData
                Case formusageEnum.formusageTransientWHJctData

                    ' Junction tags are the Value of each item in lst_TransientJunctions.
                    For i = 0 To lst_TransientJunctions.Items.Count - 1
                        jctlist.Add(lst_TransientJunctions.Items(i).value)
                    Next
                    errorCheckString = TransientOutInfoObjectCheck(idx, TransObjTypeEnum.TransObjTypeJct, jctlist)
                    If errorCheckString <> "" Then
                        FORMGraph.ErrorMessages.Add("Junctions do not exist in scenarios: " & ControlChars.NewLine & "     " & idx & " - Junctions: " & errorCheckString & "")
                        AbortGen = True
                    End If

                Case formusageEnum.formusageTransientWHPipeData

                    ' NewAllPipes stays True only when every pipe-section item has a value of zero
                    ' or less. It is passed to the section check.
                    Dim NewAllPipes As Boolean
                    NewAllPipes = True

                    For i = 0 To lst_TransientPipeSections.Items.Count - 1

                        ' The tag is the item name before its tab, with P and J removed. Example:
                        ' "P12" followed by a tab and section text gives 12.
                        Dim PipeSectiontostring As String = FindTextBeforeTabRemoveP(lst_TransientPipeSections.Items(i).name)
                        Dim NewPipeTag As Integer = CommonNumbers.CInteger(PipeSectiontostring, False)

                        ' Several sections of one pipe can be listed, so each pipe tag is added
                        ' only once.
                        If pipelist.Contains(NewPipeTag) Then
                        Else : pipelist.Add(NewPipeTag)
                        End If

                        If lst_TransientPipeSections.Items(i).value <= 0 Then
                        Else : NewAllPipes = False
                        End If
                    Next

                    errorCheckString = TransientOutInfoObjectCheck(idx, TransObjTypeEnum.TransObjTypePipe, pipelist)
                    If errorCheckString <> "" Then
                        FORMGraph.ErrorMessages.Add("Pipes do not exist in scenarios: " & ControlChars.NewLine & "     " & idx & " - Pipes: " & errorCheckString & "")
                        AbortGen = True
                    Else
                        ' Sections are compared only after every listed pipe was found in the
                        ' scenario.
                        errorCheckString = TransientOutInfoPipeSectionCheck(idx, pipelist, NewAllPipes)
                        If errorCheckString <> "" Then
                            FORMGraph.ErrorMessages.Add("Section information differs for scenarios: " & ControlChars.NewLine & "     " & idx & " (Pipes: " & errorCheckString & ")")
                            AbortGen = True
                        End If
                    End If

            End Select

            ' Reached after all messages for this scenario have been added.
            If AbortGen Then
                Return False
            End If

        Else
            FORMGraph.ErrorMessages.Add("The output file does not exist for scenarios: " & ControlChars.NewLine & "     " & idx & "" & "")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Clears the transient info and the existing-scenario list, then decides which selected
    ''' scenarios pass ScenarioCheck. The current scenario is always included. The result is copied
    ''' to FORMGraph so the graph code uses the same list.
    ''' </summary>
    Friend Sub SetupScenarios(CheckTimeDifferences As Boolean, CheckSectionDifferences As Boolean, Optional isAnimation As Boolean = False)

        TransOutInfoClear()
        ScenarioIDXsExisting.Clear()

        ' A selection of zero or one entries is replaced by the current scenario alone. Example:
        ' selected {3} with current scenario 1 becomes {1}.
        If ScenarioIDXsSelected(FormUsageType).Count <= 1 Then
            ScenarioIDXsSelected(FormUsageType).Clear()
            ScenarioIDXsSelected(FormUsageType).Add(ScenarioMgr.CurrentNumber)
        Else
        End If

        ' Only scenarios that pass go into ScenarioIDXsExisting; failures leave their messages
        ' behind.
        For Each idx In ScenarioIDXsSelected(FormUsageType)
            If ScenarioCheck(idx, CheckTimeDifferences, CheckSectionDifferences, isAnimation) Then
                ScenarioIDXsExisting.Add(idx)
            Else
            End If
        Next


        ' The current scenario is added even if its own check fails. The call below still runs its
        ' checks and messages, but its result is not used.
        If ScenarioIDXsExisting.Contains(ScenarioMgr.CurrentNumber) Then
        Else
            ScenarioCheck(ScenarioMgr.CurrentNumber, CheckTimeDifferences, CheckSectionDifferences, isAnimation)
            ScenarioIDXsExisting.Add(ScenarioMgr.CurrentNumber)


            ' Each Contains guard keeps the current scenario from being listed twice in the data
            ' graph set, the selection and FORMGraph's graph set.
            If DataGraphSet.Scenarios.Contains(ScenarioMgr.CurrentNumber) Then
            Else : DataGraphSet.Scenarios.Add(ScenarioMgr.CurrentNumber)
            End If

            If ScenarioIDXsSelected(FormUsageType).Contains(ScenarioMgr.CurrentNumber) Then
            Else : ScenarioIDXsSelected(FormUsageType).Add(ScenarioMgr.CurrentNumber)
            End If

            If FORMGraph.GraphGraphset.Scenarios.Contains(ScenarioMgr.CurrentNumber) Then
            Else : FORMGraph.GraphGraphset.Scenarios.Add(ScenarioMgr.CurrentNumber)
            End If

            ' With more than one scenario, the label for the active usage shows the selection
            ' count, and the user is told the current scenario was added.
            If DataGraphSet.Scenarios.Count > 1 Then
                Select Case Me.FormUsageType
                    Case formusageEnum.formusageGraphProfile
                        lbl_ProfileScenario.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                    Case formusageEnum.formusageTransientWHPipeData
                        lbl_TransientPipeScenarios.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                    Case formusageEnum.formusageTransientWHJctData
                        lbl_TransientJunctionsScenario.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                    Case formusageEnum.formusageTransientWHForceData
                        lbl_ForcesScenario.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                    Case formusageEnum.formusageTransientXTSData
                        lbl_XTSScenario.Text = ScenarioIDXsSelected(FormUsageType).Count & " Scenarios"
                End Select
                FORMGraph.ErrorMessages.Add("The current scenario was automatically added to this graph.")
            End If
        End If

        ' Replaces FORMGraph's list rather than merging into it.
        FORMGraph.ScenarioIDXsExisting.Clear()
        FORMGraph.ScenarioIDXsExisting.AddRange(ScenarioIDXsExisting.ToArray)

    End Sub

    Private Sub Show_PFAData(ByRef ErrorFlag As Boolean)

    End Sub

    Private Sub Show_ForceVsFrequencyData(Instruction As AFTGraphFunctions.AFTGraphInstruction, ByRef ErrorFlag As Boolean)

    End Sub

    ''' <summary>
    ''' Builds one chart series from LimitData, taking Item2 as X values and Item3 as Y values in
    ''' pairs. The label names the pipe and section. A section equal to the pipe's NSections is
    ''' "Outlet", 0 is "Inlet", and any other value is "Sta. n". Example: a 5-section pipe with
    ''' PipeSection "5" gives "Outlet". PipeSection is a string that VB converts for these numeric
    ''' comparisons.
    ''' </summary>
    Private Function BuildPFAAPILimitGraphSeries(PipeTag As Integer, PipeSection As String, LimitData As Tuple(Of Boolean, List(Of Single), List(Of Single))) As Series

        Dim Series1 As Series = FORMGraph.GraphSeriesSwiftNew()

        Dim SectionString As String

        If PipeObj(Workspace_Mod.PipeIndexFromTag(PipeTag)).NSections = PipeSection Then
            SectionString = "Outlet"
        ElseIf PipeSection = 0 Then
            SectionString = "Inlet"
        Else
            SectionString = "Sta. " & PipeSection
        End If

        ' The legend text and Tag are built identically. The limit name in them depends only on
        ' GetAppNumber's result.
        Series1.LegendText = "P" & PipeTag & " " & SectionString & " " & If(GetAppNumber("") = 9, "API 674 Limit", "API 618 Limit")
        Series1.Tag = "P" & PipeTag & " " & SectionString & " " & If(GetAppNumber("") = 9, "API 674 Limit", "API 618 Limit")

        ' Item3 is indexed in step with Item2, so it needs at least as many entries.
        For i = 0 To LimitData.Item2.Count - 1
            FORMGraph.GraphSeriesAddPoint(Series1, LimitData.Item2(i), LimitData.Item3(i), True)
        Next

        Return Series1

    End Function

    ''' <summary>
    ''' String.Replace is ordinal, so only uppercase P and J are removed, wherever they appear. The
    ''' text before the first tab, or the whole string if there is no tab, is trimmed and converted
    ''' with CInt. Example: "J7" followed by a tab and "x" returns 7.
    ''' </summary>
    Public Function FindTextBeforeTabRemoveP(s As String) As Integer

        ' Replace letters P or J with a blank
        s = s.Replace("P", "").Replace("J", "")

        ' In EXE_Mode, a failing CInt does not raise. Execution resumes at End Function, and the
        ' function returns 0.
        If EXE_Mode Then On Error Resume Next

        Dim TabIndex As Integer

        TabIndex = s.IndexOf(vbTab)          ' find index of {tab} Char

        Dim PreTab As String = ""

        If TabIndex >= 0 Then
            PreTab = s.Substring(0, TabIndex).Trim       ' return substring from 0 to before the tab
        Else
            PreTab = s.Trim                              ' no tab found so return entire string
        End If

        Return CInt(PreTab)                           ' return integer

    End Function

    ''' <summary>
    ''' On a tab change, the guide tooltips are hidden, the error label is cleared, the form is
    ''' validated, the graph types for the new page index are shown, and the form is marked dirty.
    ''' While LoadFlag is set, resizing and the Apply button state are left alone.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles tab_Specs.SelectedPageChanged

        If FormGraphGuide IsNot Nothing Then FormGraphGuide.HideTooltips()

        lbl_Error.Visible = False
        ValidateMe()


        Dim GraphType = tab_Specs.SelectedTabPageIndex
        ShowGraphTypes(GraphType)


        DirtySet = True

        If Not LoadFlag Then
            ResizeMe()
            ' On the slurry page, Apply is enabled only when tl_Slurry is visible.
            If tab_Specs.SelectedTabPage Is tab_SlurrySystem Then
                If tl_Slurry.Visible = True Then
                    btn_Apply.Enabled = True
                Else : btn_Apply.Enabled = False
                End If
            Else
                btn_Apply.Enabled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Maps a 1-based index onto a repeating 15-entry palette order. Example: Index 1 and Index 16
    ''' both give case 0, so both return 9. The +15 keeps Index 0 at case 14, which returns 11. VB
    ''' Mod keeps the dividend's sign, so Index -15 gives -1 and falls to Case Else, returning 0.
    ''' </summary>
    Private Function GetGraphColor(ByRef Index As Integer) As Integer

        Select Case (Index - 1 + 15) Mod 15

            Case 0
                Return 9
            Case 1
                Return 12
            Case 2
                Return 10
            Case 3
                Return 14
            Case 4
                Return 0
            Case 5
                Return 7
            Case 6
                Return 13
            Case 7
                Return 6
            Case 8
                Return 5
            Case 9
                Return 4
            Case 10
                Return 1
            Case 11
                Return 2
            Case 12
                Return 8
            Case 13
                Return 15
            Case 14
                Return 11
            Case 15
                Return 3
            Case Else
                Return 0


        End Select

    End Function

    ''' <summary>
    ''' Applies RightBottom alignment to columns 0 through 9. It then overrides column 2 with
    ''' LeftCenter and column 1 with LeftBottom, so the later calls win. When the loop ends, i holds
    ''' 10, and that value is passed to AutoSize.
    ''' </summary>
    Public Sub FormatForceSetGraphAlignment()

        Dim i As Integer

        For i = 0 To 9
            CommonControls.SetGridColAlignment(GRD_ForcesGraphData, TextAlignEnum.RightBottom, i, 1, TextAlignEnum.CenterTop)
        Next i
        CommonControls.SetGridColAlignment(GRD_ForcesGraphData, TextAlignEnum.LeftCenter, 2, 1, TextAlignEnum.CenterTop)
        CommonControls.SetGridColAlignment(GRD_ForcesGraphData, TextAlignEnum.LeftBottom, 1, 1, TextAlignEnum.CenterTop)
        GRD_ForcesGraphData.AutoSize(i)

    End Sub

    Private Sub SetupPumpData()

        'Used to list all the possible pumps that can be used for Pump vs. Speed, Pump vs. Flow and Pump vs. Force graphing

        Dim Tag As Integer                  'Temp variable for pump tag number
        Dim Index As Integer                'Temp variable for pump index number
        Dim TempTag() As Integer            'Temp variable for storing pump tag numbers

        ' Arrays are sized for every pump component and used from index 1. Outside transient XTS,
        ' only pumps with an empty JctClosedBy are counted.
        ReDim PumpData(ComponentData.NumberOfComponentTypes(17))
        ' Index 0 of both arrays is left unused.
        ReDim TempTag(ComponentData.NumberOfComponentTypes(17))
        NumPumpsWithFlow = 0

        For i = 1 To ComponentData.NumberOfComponentTypes(17)

            ' Under transient XTS analysis every pump is counted without the JctClosedBy test (pumps
            ' are always active there); otherwise only pumps with an empty JctClosedBy are counted.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS OrElse String.IsNullOrEmpty(JctPump(i).JctClosedBy) Then
                NumPumpsWithFlow += 1
                ' Matching tags are packed into slots 1..NumPumpsWithFlow in component order.
                TempTag(NumPumpsWithFlow) = JctPump(i).Number
            End If

        Next

        ' Shrinks TempTag to the filled slots. PumpData keeps its full size, so any slots above
        ' NumPumpsWithFlow are not filled here, and UpdatePumpListBox skips them.
        ReDim Preserve TempTag(NumPumpsWithFlow)

        ' Sorting first means PumpData slots are filled in ascending tag order.
        Sort_Integer_Array(TempTag, NumPumpsWithFlow)


        For i = 1 To NumPumpsWithFlow
            Index = JctIndexFromTag(TempTag(i))

            With JctObj(Index)
                PumpData(i).Number = ToSTR(TempTag(i))
                PumpData(i).JctName = .Name
            End With

        Next

        For i = 1 To NumPumpsWithFlow
            Index = JctIndexFromTag(TempTag(i))
            PumpData(i).GroupSelected = JctObj(Index).JPump.PipingGroup
        Next


        ' Must run after Number is set, because UpdatePumpFlowData looks each pump up by
        ' PumpData(i).Number.
        UpdatePumpFlowData()


    End Sub

    ''' <summary>
    ''' For each pump in PumpData slots 1..NumPumpsWithFlow, fetches a junction output value in the
    ''' selected units and stores it as formatted Flow text. It then builds the list text, sets
    ''' FlowEndOfCurve and classifies multistage pumps. NumPumpsMultistagePairs is recounted from
    ''' zero on each call.
    ''' </summary>
    Private Sub UpdatePumpFlowData()

        Dim JctIndex As Integer               'Temp variable for junction index
        Dim TempSpeedUnits As String          'Temp variable for speed units
        Dim TempSpeed As Single               'Temp variable for running speeds from Solve
        Dim RunoutSpeed As Single             'Temp variable for the pump speed at which the Runout Flow applies
        Dim Check1 As Boolean                 'Temp variable

        ' Sized for every junction index and reused for each pump; only the entry at JctIndex is
        ' read.
        Dim allFlowArray(MaxJctIndex) As Double

        NumPumpsMultistagePairs = 0

        For i = 1 To NumPumpsWithFlow

            'Retrieve tag number of pump and find pump index from tag number
            JctIndex = JctIndexFromTag(PumpData(i).Number)

            With JctObj(JctIndex).JPump

                'Get the running flow, speed, and flow units
                If cmb_PvSXUnits.SelectedIndex >= 0 Then
                    ' The units come from cmb_PvSXUnits when an item is selected, otherwise from
                    ' preferred units entry 5.
                    TempSpeedUnits = cmb_PvSXUnits.RENVEVIAListSelectedNameText
                Else
                    TempSpeedUnits = ParameterData.PreferredUnits(5)
                End If

                GetJctOutputVars(allFlowArray, 29, TempSpeedUnits, JctIndex, True, -1, False, 3, True)
                TempSpeed = allFlowArray(JctIndex)

                If EnableMisaVoFeatures Then
                    ' The two branches differ only in the last argument passed to FormattedNumber.
                    PumpData(i).Flow = FormattedNumber(TempSpeed, TempSpeed, TempSpeed, 4)
                Else
                    PumpData(i).Flow = FormattedNumber(TempSpeed, TempSpeed, TempSpeed, 6)
                End If

                PumpData(i).FlowUnits = TempSpeedUnits
                ' Example: Number "12", name "Pump A", Flow "350" and units "gpm" give "12  Pump A
                ' (350 gpm)".
                PumpData(i).ListString = PumpData(i).Number & "  " & PumpData(i).JctName & "  (" & PumpData(i).Flow & " " & PumpData(i).FlowUnits & ")"

                'Get Runout Flow from junction record
                If .CurrentConfig = 0 Then Check1 = False Else Check1 = UnitsExist(.PumpConfig(.CurrentConfig).RunoutFlowUnits)
                ' With no current config, or runout units that UnitsExist rejects, FlowEndOfCurve
                ' is 1.2 times the formatted Flow parsed back to a number. Example: "100" gives
                ' 120.
                If Not Check1 Then
                    PumpData(i).FlowEndOfCurve = CommonNumbers.CSingle(PumpData(i).Flow, False, False) * 1.2
                Else

                    RunoutSpeed = GetPumpSpeedLocal(JctIndex, True)
                    ' Otherwise the configured runout flow is scaled by the pump speed and
                    ' impeller ratio. Example: 500 × 0.9 × 1 = 450.
                    PumpData(i).FlowEndOfCurve = .PumpConfig(.CurrentConfig).RunoutFlow * RunoutSpeed * .ImpellerRatio

                    If .PumpConfig(.CurrentConfig).RunoutFlowUnits <> TempSpeedUnits Then
                        'FlowEndOfCurve is representative of FlowLimit; do not convert. Don't add
                        'code here to adjust the FlowEndOfCurve during Pvf
                    End If

                End If

                ' DownstreamJctForTakeoffCalcs is set to -1 for pumps whose PumpCategory is not 2.
                ' Category-2 pumps get a positive downstream tag, counted as a multistage pair,
                ' only for PumpType 0 with a tag above zero; all others get 0. UpdatePumpListBox
                ' chooses pumps by these -1 and positive values.
                If .PumpCategory = 2 Then

                    Select Case .PumpType
                        Case 0

                            PumpData(i).DownstreamJctForTakeoffCalcs = CInt(.DownstreamJctForTakeoffCalcs)

                            'Get the number of pump pairs for multistage pump to be combined into single pump pair for graph in P vs f.
                            If .DownstreamJctForTakeoffCalcs > 0 Then                             'The multistage pump vs flow will be graphed by one series (combined by two pumps)
                                NumPumpsMultistagePairs += 1
                            Else
                                PumpData(i).DownstreamJctForTakeoffCalcs = 0
                            End If

                        Case Else

                            PumpData(i).DownstreamJctForTakeoffCalcs = 0

                    End Select

                Else

                    PumpData(i).DownstreamJctForTakeoffCalcs = -1

                End If

            End With
        Next

    End Sub

    ''' <summary>
    ''' Builds a tag-to-text map from PumpData. Curve types other than index 3 list only pumps
    ''' marked -1, using their ListString. Index 3 lists only pumps with a positive downstream tag,
    ''' shown as "pump/downstream junction". The same map then refreshes the single list, the
    ''' checked list and the tree.
    ''' </summary>
    Private Sub UpdatePumpListBox()

        Dim Index As Integer                    'temp variable fofr the index to PumpOutputs array
        Dim DownstreamJctIndex As Integer       'temp variable for finding the suction csv data
        Dim TempTag As Integer

        ' PumpData is Nothing until SetupPumpData has run.
        If PumpData Is Nothing Then Exit Sub

        Dim NewList As New SortedDictionary(Of Integer, String)

        For i = 1 To PumpData.Length - 1

            ' Skips the PumpData slots that SetupPumpData left unfilled.
            If PumpData(i).Number Is Nothing Then Continue For

            If cmb_PvSCurveType.SelectedIndex <> 3 Then 'Is the CurveType NOT MultiStagePumpSeries?

                If PumpData(i).DownstreamJctForTakeoffCalcs = -1 Then

                    ' The Number string is converted to the Integer key. SortedDictionary.Add
                    ' throws on a duplicate key, so tags must be unique.
                    NewList.Add(PumpData(i).Number, PumpData(i).ListString)

                End If

            Else
                'Pumps are not multistage so should not be added to the single pump list

                If PumpData(i).DownstreamJctForTakeoffCalcs > 0 Then

                    DownstreamJctIndex = JctIndexFromTag(PumpData(i).DownstreamJctForTakeoffCalcs)

                    NewList.Add(PumpData(i).Number, JctObj(JctIndexFromTag(PumpData(i).Number)).NumberAndName(True, 1, False) & "/" & JctObj(DownstreamJctIndex).NumberAndName(True, 1, False))

                End If

            End If

        Next

        TempTag = lst_PvSSinglePumps.SelectedIndex

        ' An empty list gets a BindStart/BindEnd pair before it is updated.
        If lst_PvSSinglePumps.RENVEVIAList.Count = 0 Then
            lst_PvSSinglePumps.BindStart()
            lst_PvSSinglePumps.BindEnd()
        End If

        UpdateRENVEVIAListBox(lst_PvSSinglePumps, NewList)


        If chklst_PvSMultiplePumps.RENVEVIAList.Count = 0 Then
            chklst_PvSMultiplePumps.BindStart()
            chklst_PvSMultiplePumps.BindEnd()
        End If
        ' The flag is set only while the checked list is refreshed and is cleared afterwards. The
        ' item-check handler is then called once directly with Nothing arguments.
        suppressPvSMultiplePumpsCheck = True
        UpdateRENVEVIACheckedListBox(chklst_PvSMultiplePumps, NewList)
        suppressPvSMultiplePumpsCheck = False
        chklst_PvSMultiplePumps_ItemCheck(Nothing, Nothing)


        ' Multiple tree selection is allowed only for curve type indices 1 and 2.
        If cmb_PvSCurveType.SelectedIndex > 0 And cmb_PvSCurveType.SelectedIndex < 3 Then
            tvw_PVSMultiPump.SelectMultiple = True
        Else
            tvw_PVSMultiPump.SelectMultiple = False
        End If

        'reset treeview
        tvw_PVSMultiPump.AddPumps(NewList)
        tvw_PVSMultiPump.ResizeTree()

    End Sub

    ''' <summary>
    ''' Reconciles lst with newlist by value. Existing items get their text updated, missing values
    ''' are added, and items whose value is absent from newlist are deleted. The list is then
    ''' rebound, and the value selected beforehand is selected again.
    ''' </summary>
    Public Sub UpdateRENVEVIAListBox(lst As RENVEVIAListBox, newlist As SortedDictionary(Of Integer, String))

        Dim KeepTag = lst.RENVEVIAListSelectedValue()
        Dim DeleteTags As New List(Of Integer)
        Dim AddOrChangeTags As New List(Of Integer)
        Dim z As Integer

        For Each idx In newlist.Keys
            z = lst.RENVEVIAListGetIndex(idx)
            If z > -1 Then
                lst.RENVEVIAListChangeNameText(z, newlist.Item(idx))
            Else
                lst.RENVEVIAListAdd(newlist.Item(idx), idx)
            End If
        Next

        ' Deletions are collected first and applied in a separate loop, so Items is not changed
        ' while it is walked by position.
        For z = 0 To lst.Items.Count - 1
            If newlist.ContainsKey(lst.Items(z).value) Then
            Else : DeleteTags.Add(lst.Items(z).value)
            End If
        Next

        ' z here holds item values, not positions; RENVEVIADeleteItem is given each stale value.
        For Each z In DeleteTags
            lst.RENVEVIADeleteItem(z)
        Next

        lst.BindEnd()
        lst.RENVEVIAListSetSelectedItem(KeepTag, True)

    End Sub


End Class
