Option Compare Text
Option Strict Off
Option Explicit On
Partial Module SolveMod


    ''' <summary>
    ''' Splits the network into solver legs in passes of falling priority. Legs come first from
    ''' fixed-flow junctions, then from pressure sources, then from leg end points, then from
    ''' leftover pipes and junctions. Last, and only when IncludeClosed is False, they come through
    ''' closed parts. Every pass skips pipes already marked in PipeDone, so an earlier pass decides
    ''' where a leg starts. After tracing, each leg's junctions and pipes are given its leg number
    ''' and position.
    ''' </summary>
    Private Sub SetupSolverLegObjects(ByRef IncludeClosed As Boolean) 'SETS UP LEGS (DIVISIONS BETWEEN PRESSURES AND FLOWS) AS THE DETAILED COMPUTATIONS ARE DISCRETE OVER A LEG.
        'Note: Branch Legs can have both closed and open pipes.  However, dead end legs will be either all closed or all open.

        Dim JctIndex As Integer
        Dim JctIndex2 As Integer
        Dim PipeIndex As Integer
        Dim PipeIndex2 As Integer
        Dim LegIndex As Integer
        Dim NodeIndex As Integer
        Dim NodeCount As Integer
        Dim AddLeg As Boolean
        Dim NumPipesAtJct As Integer
        Dim NumPressures As Integer
        Dim NumConditional As Integer
        Dim NumFlows As Integer
        Dim JctLegEndpoint() As Boolean
        Dim PipeDone() As Boolean
        Dim NumNodes As Integer
        Dim NodeJctNum() As Integer
        Dim NodeConnectingPipeIndex() As Integer
        Dim ConditionalLegStartJunctions() As Integer
        Dim ForceLegSplit As Boolean
        Dim IT As Integer
        Dim PossibleSources As Boolean(), PossibleSinks As Boolean()
        Dim JctDone() As Boolean
        Dim SomeNotDone As Boolean
        Dim BoolTemp As Boolean
        Dim NewInfo As Boolean
        Dim FFNodeLoc() As Integer
        Dim UseForFFFlow As Boolean
        ' This must stay ahead of the tracing, so the starting states it sets are in place when
        ' legs are built.
        SetupBasicInternalJctArrays()  'This call handles valve state for closed valves
        ClearSolverLegObjs()
        NumSolverLegObjs = 0
        ' An empty model leaves NumSolverLegObjs at 0 and allocates no tracking arrays.
        If (MaxPipeIndex + MaxJctIndex) = 0 Then Exit Sub
        'Set Up Arrays for Idendifying Branches in network
        If MaxPipeIndex > 0 Then ReDim PipeDone(MaxPipeIndex) Else ReDim PipeDone(1)
        For PipeIndex = 1 To MaxPipeIndex
            PipeDone(PipeIndex) = False
        Next
        If MaxJctIndex > 0 Then ReDim JctDone(MaxJctIndex) Else ReDim JctDone(1)
        For JctIndex = 1 To MaxJctIndex
            JctDone(JctIndex) = False
        Next

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Starting to setup legs:" & ToSTR(MaxJctIndex), 0, "", 8, 0, False)
        'Main Lead of Subroutine.  First create legs starting with flows.
        'At this point, the only legs setup should be branch legs at junctions with some closed pipes.
        For JctIndex = 1 To MaxJctIndex
            If JctObj(JctIndex).JctType = Junction_Cls.JunctionTypeEnum.Flow Then
                ' Only a flow junction with JFlowKnown.Position 0 and exactly one pipe starts a
                ' leg here. Reference-pressure flow junctions are left for later passes.
                If JctObj(JctIndex).JFlowKnown.Position = 0 And JctObj(JctIndex).NumberOfPipes = 1 Then
                    If (JctObj(JctIndex).JctClosedBy = vbNullString Or IncludeClosed) And (Not JctObj(JctIndex).JFlowKnown.UseReferencePressure) Then
                        PipeIndex = JctObj(JctIndex).PipeIndex(1)
                        If Not PipeDone(PipeIndex) Then Call CreateLegsRecursive(JctIndex, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                    End If
                End If
            ElseIf JctObj(JctIndex).SystemCurveIsFixedFlow Then
                'This situation occurs when a junction has only one pipe not closed at that junction.
                PipeIndex = JctObj(JctIndex).SystemCurvePipeIndexWithFlow
                ' Unlike the flow case above, there is no PipeDone check here. The fixed-flow pipe
                ' is always traced from this junction.
                Call CreateLegsRecursive(JctIndex, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
            End If
        Next JctIndex
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Done with flows:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)

        'Next create legs starting with pressures.  Conditional pressures are those junctions that may move to a flow point.  FFLow, Normal and Force starting points.
        'If from a valve, control valve or pump, the direction of flow must be known.
        'Normal is the normal junction that has a determined pressure, open pressures, no attached closed pipes, and no closed leg situation.
        For JctIndex = 1 To MaxJctIndex
            AddLeg = False
            Select Case JctObj(JctIndex).JctType
                Case Junction_Cls.JunctionTypeEnum.Pressure
                    AddLeg = True
                Case Junction_Cls.JunctionTypeEnum.Tank
                    If JctObj(JctIndex).JTank.IsReferencePressure Then AddLeg = True
                Case Junction_Cls.JunctionTypeEnum.Valve
                    If JctObj(JctIndex).JValve.ExitType <> Valve_Data.ExitTypeEnum.ppType_Auto Then
                        AddLeg = True
                    End If
                Case Junction_Cls.JunctionTypeEnum.Orifice_Plate_or_RestrictionOrifice
                    If JctObj(JctIndex).JOrifice.ExitType <> Valve_Data.ExitTypeEnum.ppType_Auto Then
                        AddLeg = True
                    End If
            End Select
            ' Fixed-flow junctions were already used as starting points in the flow pass above.
            If JctObj(JctIndex).SystemCurveIsFixedFlow Then AddLeg = False
            If AddLeg Then
                With JctObj(JctIndex)
                    For IT = 1 To .NumberOfPipes

                        ' A pressure junction starts legs only on pipes whose signed index is
                        ' negative, that is, pipes flowing toward it.
                        If .PipeIndexSigned(IT) < 0 Then
                            'Connecting pipe flow toward junction; thus, available source.
                            If Not PipeDone(.PipeIndex(IT)) Then
                                If (PipeObj(.PipeIndex(IT)).PipeClosedBy = vbNullString) Or IncludeClosed Then
                                    Call CreateLegsRecursive(JctIndex, .PipeIndex(IT), PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                                End If
                            End If
                        End If
                    Next IT
                End With
            End If
        Next JctIndex
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Done with pressures:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)

        'At this point, all the branch legs should be setup as well as any legs starting with flows or pressures.  This leaves all the terminating junctions and long pieces of pipe with no terminating.
        'Check for completion.
        SomeNotDone = Not IsBoolArrayAll(True, PipeDone, MaxPipeIndex)
        SomeNotDone = (SomeNotDone Or Not IsBoolArrayAll(True, JctDone, MaxJctIndex))

        If SomeNotDone Then
            'First, create legs by starting with a pipe attached to a junction.  (Any pipe attached to a junction that only has single connection to a pipe will already be in a leg.)
            For JctIndex = 1 To MaxJctIndex
                ' Check this change:  Identified some instances of a FFlow connecting to a junction not in a Leg object.  The FFlow Junction Object is in a leg but the junction that the leg is connected at is still junctiontype.endpointstate.
                If JctAtLegEndPoint(JctIndex, IncludeClosed) <> EndPointStateEnum.Normal Then

                    With JctObj(JctIndex)
                        For IT = 1 To .NumberOfPipes                'Should use number of pipes (4/15/2008)
                            PipeIndex = GetNthPipeIndex(JctIndex, IT, False)    'Get first open pipe.  open flow past closed pipe is possible!  '(10/16/2010 change from true to false)
                            '10/16/2010 - The closed pipe is indeed not visible but if it is, the pusher will come from first another solver leg.
                            If PipeIndex > 0 Then
                                If (Not PipeDone(PipeIndex)) And ((PipeObj(PipeIndex).PipeClosedBy = vbNullString) Or IncludeClosed) Then
                                    Call CreateLegsRecursive(JctIndex, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                                End If
                            End If
                        Next IT
                    End With
                End If
            Next JctIndex
            SomeNotDone = Not IsBoolArrayAll(True, PipeDone, MaxPipeIndex)
            SomeNotDone = (SomeNotDone Or Not IsBoolArrayAll(True, JctDone, MaxJctIndex))
        End If
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Done with terminating junctions:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: SomeNotDone= " & ToSTR(SomeNotDone), 0, "", 8, 0, False)

        'If still not done there are still pipes in legs.  Set them up starting with the up junction.
        If SomeNotDone Then
            'Try identifying long branch legs with only one closed junction; connected to non "dead-end" open legs
            'Loop here to catch long legs which may lead into other legs
            '4/3/2010 - Identifing only solidly closed junctions bridging (isolating) possible loops.
            ' NOTE:  POSSIBLE PROBLEM WITH TRACING LOOPS WHEN LEADING THROUGH A RV OR OTHER PART IS NOT READY TO BE IN LOOP!!

            'For Pipes first
            For PipeIndex = 1 To MaxPipeIndex
                If Not PipeDone(PipeIndex) Then
                    With PipeObj(PipeIndex)
                        If (.PipeClosedBy = vbNullString) Or IncludeClosed Then
                            If .UpstreamJctIndex > 0 Then
                                CreateLegsRecursive(.UpstreamJctIndex, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                            Else
                                ' A pipe with no upstream junction is traced from junction 0.
                                CreateLegsRecursive(0, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                            End If
                        End If
                    End With
                End If
            Next
            If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Done with pipes:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)

            'Only try identifying dead-end legs as legs if pipes are inbetween other closed legs.  (Junctions are attached to the other leg.)
            '4/3/2010 - Only solidly closed junctions bridging (isolating) possible loops.
            ' NOTE:  POSSIBLE PROBLEM WITH TRACING LOOPS WHEN LEADING THROUGH A RV OR OTHER PART IS NOT READY TO BE IN LOOP!!

            For JctIndex = 1 To MaxJctIndex
                If Not JctDone(JctIndex) Then
                    With JctObj(JctIndex)
                        If (.JctClosedBy = vbNullString) Or IncludeClosed Then
                            If .NumberOfPipes > 0 Then
                                'For Junction, find start location and work down the legs.
                                For NodeIndex = 1 To .NumberOfPipes
                                    PipeIndex = GetNthPipeIndex(JctIndex, NodeIndex, False)  '(10/16/2010 change from true to false)
                                    If PipeIndex > 0 Then
                                        If Not PipeDone(PipeIndex) Then CreateLegsRecursive(JctIndex, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                                    End If
                                Next NodeIndex
                            Else
                                ' A junction with no pipes is traced alone with pipe 0.
                                CreateLegsRecursive(JctIndex, 0, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                            End If
                        End If
                    End With
                End If
            Next JctIndex
            SomeNotDone = Not IsBoolArrayAll(True, PipeDone, MaxPipeIndex)
            SomeNotDone = (SomeNotDone Or Not IsBoolArrayAll(True, JctDone, MaxJctIndex))

            If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Done with junctions:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)
            If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: SomeNotDone= " & ToSTR(SomeNotDone), 0, "", 8, 0, False)

        End If
        'If still not done, try closed components.  This is situations where closed components "separate" branches
        ' 10/94 - In this situation, the closed branch is ignored and the open leg to which it is attached
        ' is handled later.  That is, the closed leg is completely separated from the other legs for setup.

        If (Not IncludeClosed) And (SomeNotDone) Then
            For JctIndex = 1 To MaxJctIndex 'Solid or fixed closed junctions first
                ' This pass treats closed parts as open. The end point state is tested, and legs
                ' are traced, with IncludeClosed True, while the caller's value stays False for
                ' the passes after it.
                If JctAtLegEndPoint(JctIndex, True) <> EndPointStateEnum.Normal Then
                    With JctObj(JctIndex)
                        For IT = 1 To .NumberOfPipes
                            PipeIndex = GetNthPipeIndex(JctIndex, IT, False)
                            If PipeIndex > 0 Then  'Pipe exists
                                If Not PipeDone(PipeIndex) Then
                                    Call CreateLegsRecursive(JctIndex, PipeIndex, PipeDone, JctDone, True, ForceLegSplit)
                                End If
                            End If
                        Next IT
                    End With
                End If
            Next JctIndex
            SomeNotDone = Not IsBoolArrayAll(True, PipeDone, MaxPipeIndex)
            SomeNotDone = (SomeNotDone Or Not IsBoolArrayAll(True, JctDone, MaxJctIndex))

            If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Done with closed terminating junctions:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)
            If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: SomeNotDone= " & ToSTR(SomeNotDone), 0, "", 8, 0, False)


            'If still not done try closed pipes
            If SomeNotDone Then
                'Try identifying branch legs with closed components
                'Loop here to catch long legs which may lead into other legs
                'Solid and fixed closed Pipes first
                For PipeIndex = 1 To MaxPipeIndex
                    ' Unlike the open-pipe pass, there is no PipeClosedBy test here, so every
                    ' remaining pipe is traced.
                    If Not PipeDone(PipeIndex) Then
                        With PipeObj(PipeIndex)
                            If .UpstreamJctIndex > 0 Then
                                CreateLegsRecursive(.UpstreamJctIndex, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                            Else
                                CreateLegsRecursive(0, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                            End If
                        End With
                    End If
                Next
                If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Done with closed pipes:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)
                If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: SomeNotDone= " & ToSTR(SomeNotDone), 0, "", 8, 0, False)

                For JctIndex = 1 To MaxJctIndex
                    If Not JctDone(JctIndex) Then
                        With JctObj(JctIndex)
                            If .NumberOfPipes > 0 Then
                                For IT = 1 To .NumberOfPipes
                                    PipeIndex = GetNthPipeIndex(JctIndex, IT, False)  '(10/16/2010 change from true to false)
                                    If PipeIndex > 0 Then
                                        If Not PipeDone(PipeIndex) Then
                                            Call CreateLegsRecursive(JctIndex, PipeIndex, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                                        End If
                                    End If
                                Next IT
                            Else

                                Call CreateLegsRecursive(JctIndex, 0, PipeDone, JctDone, IncludeClosed, ForceLegSplit)
                            End If
                        End With
                    End If
                Next JctIndex
                If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Done with closed junctions:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)
                If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: SomeNotDone= " & ToSTR(SomeNotDone), 0, "", 8, 0, False)

            End If
        End If
        ' This runs for every junction before any leg is registered. The loop below reads
        ' NumLegsAtJct right after each AddLegToJct call, so this pass must stay ahead of it.
        For JctIndex = 1 To MaxJctIndex
            With JctObj(JctIndex)
                Call .AddLegToJct(0, True)
            End With
        Next
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Setting leg info:" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Error =" & ToSTR(Err.Number), 0, "", 8, 0, False)
        'Now go through all legs and setup leg, junction and pipe.  Each discrete point has a leg assigned to it.
        For LegIndex = 1 To NumSolverLegObjs
            With SolverLegObj(LegIndex)
                If .FirstJctIndex > 0 Then 'Just to handle (8/29/05)
                    With JctObj(.FirstJctIndex)
                        ' The first end passes the leg number negated and the last end passes it
                        ' positive. Keep both signs when changing either call.
                        Call .AddLegToJct(-LegIndex, False)
                    End With
                    ' A closed leg does not take over a junction already given to a leg. The empty
                    ' branch leaves JctInWhichLeg and LegPositionIndex untouched, and only the
                    ' closed-leg count below changes.
                    If (.LegType = SolverLegObject.legtypeEnum.legtypeClosed) And (JctObj(.FirstJctIndex).JctInWhichLeg > 0) Then
                    ElseIf JctObj(.FirstJctIndex).NumLegsAtJct = 1 Then
                        'Sortout junction position when summed with other linked legs.
                        JctObj(.FirstJctIndex).JctInWhichLeg = LegIndex
                        ' A leg that holds its own starting junction numbers junction positions
                        ' from 0, and one without it numbers from 1. The first junction therefore
                        ' sits at 0 or at 1.
                        JctObj(.FirstJctIndex).LegPositionIndex = If(.StartingJctMissing, 1, 0)   '4/11/2012 - uncertain if legs are defined with (1 to n) or (0 to n - 1) so a specific check is added here
                    Else
                        ' A junction shared by several legs points to no single leg: leg 0,
                        ' position -1.
                        JctObj(.FirstJctIndex).JctInWhichLeg = 0        'A junction attached to more than one leg will not reference one leg.
                        JctObj(.FirstJctIndex).LegPositionIndex = -1
                    End If
                    If .LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                        JctObj(.FirstJctIndex).NumClosedLegsAtJct += 1
                    End If
                End If

                ' NumJcts > 1 stops a one-junction leg from registering the same junction a second
                ' time as its last end.
                If (.LastJctIndex > 0) And (.NumJcts > 1) Then 'Just to handle (8/29/05)
                    With JctObj(.LastJctIndex)
                        Call .AddLegToJct(LegIndex, False)
                    End With
                    If (.LegType = SolverLegObject.legtypeEnum.legtypeClosed) And (JctObj(.LastJctIndex).JctInWhichLeg > 0) Then
                    ElseIf JctObj(.LastJctIndex).NumLegsAtJct = 1 Then
                        JctObj(.LastJctIndex).JctInWhichLeg = LegIndex
                        ' This is the matching end position. With NumJcts = 4, a leg holding its
                        ' start junction runs 0 to 3, so the last junction is at 3. With
                        ' StartingJctMissing it runs 1 to 4, and the last junction is at 4.
                        JctObj(.LastJctIndex).LegPositionIndex = If(.StartingJctMissing, .NumJcts, .NumJcts - 1)   '4/11/2012 - uncertain if legs are defined with (1 to n) or (0 to n - 1) so a specific check is added here
                    ' When both ends are the same junction and it has other legs, the first-end
                    ' block above has already cleared it.
                    ElseIf .LastJctIndex <> .FirstJctIndex Then
                        JctObj(.LastJctIndex).JctInWhichLeg = 0
                        JctObj(.LastJctIndex).LegPositionIndex = -1
                    End If
                    If .LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                        JctObj(.LastJctIndex).NumClosedLegsAtJct += 1
                    End If
                End If
                ' Pipe positions in a leg run from 1 to NumPipes. A 0 entry holds no pipe and is
                ' skipped.
                For NodeIndex = 1 To .NumPipes
                    If .PipeIndex(NodeIndex) > 0 Then
                        PipeObj(.PipeIndex(NodeIndex)).PipeInWhichLeg = LegIndex
                        PipeObj(.PipeIndex(NodeIndex)).LegPositionIndex = NodeIndex
                    End If
                Next NodeIndex

                For JctIndex = 1 To .NumJcts

                    If .StartingJctMissing = False Then
                        'The code section uses the assumption that the leg object can use the starting index of 0
                        '  as the first junction in a leg if the leg includes the starting junction.  If the first JctIndex is
                        '  not zero and the conditional startjctIndex is included then the leg sequeance always starts at a
                        '  1 not a zero
                        If JctIndex > 1 And .JctIndex(JctIndex - 1) <> .LastJctIndex Then
                            If .JctIndex(JctIndex - 1) > 0 Then                     'Switch from < to <> in checking l leg object direction for JctObj(JctIndex).JctInWhichLeg to solve problem with Values jumbled in Leg object sequence (11/20/08)
                                JctObj(.JctIndex(JctIndex - 1)).JctInWhichLeg = LegIndex
                                JctObj(.JctIndex(JctIndex - 1)).LegPositionIndex = JctIndex - 1  '4/11/2012 - Added to assure leg position is identified correctly from index value.
                            End If
                        End If
                    Else      'StartingJctMissing = True
                        ' Elements 1 to NumJcts are read here. End junctions are excluded by
                        ' value, so the values set for them above stay as they are.
                        If (.JctIndex(JctIndex) > 0) And (.JctIndex(JctIndex) <> .FirstJctIndex) And (.JctIndex(JctIndex) <> .LastJctIndex) Then
                            JctObj(.JctIndex(JctIndex)).JctInWhichLeg = LegIndex
                            JctObj(.JctIndex(JctIndex)).LegPositionIndex = JctIndex     '4/11/2012 - Added to assure leg position is identified correctly from index value.
                        End If
                    End If
                Next JctIndex
            End With
        Next LegIndex
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Number of Pipes =" & ToSTR(MaxPipeIndex), 0, "", 8, 0, False)
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Number of Junctions =" & ToSTR(MaxJctIndex), 0, "", 8, 0, False)
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Number of Legs =" & ToSTR(NumSolverLegObjs), 0, "", 8, 0, False)

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then
        End If

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then Call WriteDebugLineToFile("SetupSolverLegObjects: Error =" & ToSTR(Err.Number), 0, "", 8, 0, False)
    End Sub
    'This small subroutine puts post-analysis items on the screen
    Friend Sub ShowOptimizationAssistant()


        Dim Instr As Integer
        Dim InStrError As String()
        Dim AskFrm As General_Info_Form
        Dim ErrorCode As Integer
        Dim ShowText As Boolean

        ' Nothing is shown unless automated sizing is used somewhere in the model.
        If Not IsAutomatedSizingUsedAny() Then Exit Sub


        AskFrm = New General_Info_Form
        With AskFrm
            .HelpTopic = HelpSource.HelpEnum.Optimization_Assistant
            ' A level of 0, or no goal, gives a two-line message and skips every check.
            If Optimization_Mod.OptimizationData.OptimizeLevel = 0 Then
                'TECHNICALLY SHOULD NOT GET HERE
                With .LST_Info
                    .RENVEVIAListAdd("The model is not being sized. ")
                    .RENVEVIAListAdd("You can choose the sizing type from the Sizing Control on the Analysis Menu.")
                End With
            ElseIf Optimization_Mod.OptimizationData.NumObjectiveCostTypes = 0 Then
                With .LST_Info
                    .RENVEVIAListAdd("No goal has been set for the sizing. ")
                    .RENVEVIAListAdd("Please choose an goal from the Sizing Control on the Analysis Menu.")
                End With
            Else
                ' These three calls run before the checks below, which take the PipeIndexFromRow
                ' and JctIndexFromRow maps.
                Call SetUniquePipes()
                Call SetPipeCosts()
                Call SortOutputByTag()
                ShowText = False  'Used to add blank lines
                ErrorCode = CheckForPipeCosts(PipeIndexFromRow, False, InStrError)
                If Not (InStrError Is Nothing) Then
                    If InStrError.Length > 0 Then

                        ' Element 0 of each returned array is never listed, because messages start
                        ' at element 1.
                        For Instr = 1 To InStrError.Length - 1
                            .LST_Info.RENVEVIAListAdd(InStrError(Instr))
                        Next

                        ShowText = True
                    End If
                End If
                ' The array is cleared before each check, so the Nothing and length tests reflect
                ' only that check's output.
                InStrError = Nothing
                ErrorCode = SetAndCheckJctCosts(JctIndexFromRow, False, InStrError)

                If Not (InStrError Is Nothing) Then
                    If InStrError.Length > 0 Then
                        ' A separator goes between groups only when an earlier group printed
                        ' something.
                        If ShowText Then
                            .LST_Info.RENVEVIAListAdd(" ")
                            .LST_Info.RENVEVIAListAdd(" ")
                            .LST_Info.RENVEVIAListAdd("=================================================")
                            .LST_Info.RENVEVIAListAdd(" ")
                        End If
                        For Instr = 1 To InStrError.Length - 1
                            .LST_Info.RENVEVIAListAdd(InStrError(Instr))
                        Next
                        ShowText = True
                    End If
                End If
                InStrError = Nothing
                ErrorCode = CheckModelSetup(PipeIndexFromRow, JctIndexFromRow, False, InStrError)
                If Not (InStrError Is Nothing) Then
                    If InStrError.Length > 0 Then
                        If ShowText Then
                            .LST_Info.RENVEVIAListAdd(" ")
                            .LST_Info.RENVEVIAListAdd(" ")
                            .LST_Info.RENVEVIAListAdd("=================================================")
                            .LST_Info.RENVEVIAListAdd(" ")
                        End If
                        For Instr = 1 To InStrError.Length - 1
                            .LST_Info.RENVEVIAListAdd(InStrError(Instr))
                        Next

                        ShowText = True
                    End If
                End If
                InStrError = Nothing
                ErrorCode = CheckModelSetupNonCritical(PipeIndexFromRow, JctIndexFromRow, False, InStrError)
                If Not (InStrError Is Nothing) Then
                    If InStrError.Length > 0 Then
                        If ShowText Then
                            .LST_Info.RENVEVIAListAdd(" ")
                            .LST_Info.RENVEVIAListAdd(" ")
                            .LST_Info.RENVEVIAListAdd("=================================================")
                            .LST_Info.RENVEVIAListAdd(" ")
                        End If
                        For Instr = 1 To InStrError.Length - 1
                            .LST_Info.RENVEVIAListAdd(InStrError(Instr))
                        Next

                        ShowText = True
                    End If
                End If
            End If
            ' Both branches set the same title and header. The only difference is the placeholder
            ' line when the list is empty.
            If .LST_Info.Items.Count = 0 Then
                .LST_Info.RENVEVIAListAdd("No problems found with model.")
                .Text = "Automated Sizing Assistant"
                .LBL_Header.Text = "Items found analyzing model:"
            Else
                .Text = "Automated Sizing Assistant"
                .LBL_Header.Text = "Items found analyzing model:"
            End If
            .ShowData(0, 0, True)
        End With
        ' The dialog is modal, so this call returns only when it is closed.
        AskFrm.ShowDialog()
        AskFrm.Dispose()
    End Sub

    ''' <summary>
    ''' Sets the starting state of control, relief and check valves, pumps, plain valves and sprays
    ''' before solving. Branch order matters: for every type but sprays, ForcedConstantJctPressure
    ''' is tested before a forced ModelStatus.
    ''' </summary>
    Friend Sub SetupBasicInternalJctArrays()
        'The purpose of this is to build a complete array of junction objects by type and index.

        Dim IT As Integer
        Dim HoldJctObj As JunctionCommon

        For IT = 1 To MaxJctIndex
            HoldJctObj = JctObj(IT)
            With HoldJctObj
                If .JctType = Junction_Cls.JunctionTypeEnum.ControlValve Then    'Always reinitiate Valve state for Modulo-Solve procedure
                    'Difference between 6, set state closed and 2, ignore valve (10/15/08)
                    If .GetJctState <> jctstatusEnum.jctstatusInadequate Then
                        .JControlValve.ValveState = Valve_Data.ValveStateEnum.ppState_Closed
                    End If
                    If .SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ForcedConstantJctPressure Then
                        If .ModelStatus <> Junction_Cls.ModelStatusEnum.STATUSjctPressureForced Then
                            .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureDefined
                        End If
                        .JControlValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen
                    ElseIf .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureForced Then
                        .JControlValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen
                    ElseIf .JControlValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen Then
                        .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureForced
                        .JControlValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen
                    ElseIf (.SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ForcedConstantJctFlow) Or (.SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ReliefConstantJctFlowNoCavity) Then
                        .JControlValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedIgnore
                    End If

                ElseIf .JctType = Junction_Cls.JunctionTypeEnum.ReliefValve Then

                    If .SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ReliefConstantJctPressure Then
                        .JReliefValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen
                    ElseIf .SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ForcedConstantJctFlow Then
                        .JReliefValve.ValveState = Valve_Data.ValveStateEnum.ppState_Closed
                    ElseIf .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureDefinedRVCV Then
                        .JReliefValve.ValveState = Valve_Data.ValveStateEnum.ppState_Closed
                    ElseIf .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureForcedRVCV Then
                        .JReliefValve.ValveState = Valve_Data.ValveStateEnum.ppState_Closed
                    Else
                        ' A relief valve is ForcedOpen unless one of the four conditions above
                        ' closes it.
                        .JReliefValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen

                    End If

                ElseIf .JctType = Junction_Cls.JunctionTypeEnum.CheckValve Then
                    If .SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ForcedConstantJctPressure Then
                        '5/31/06 - Added to test logic for setting open or closed.
                        If .ModelStatus <> Junction_Cls.ModelStatusEnum.STATUSjctPressureForced Then .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureDefined
                        .JCheckValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen
                    ElseIf .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureForced Then
                        .JCheckValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen
                    Else
                        .JCheckValve.ValveState = Valve_Data.ValveStateEnum.ppState_Closed
                    End If

                ElseIf .JctType = Junction_Cls.JunctionTypeEnum.Pump Then

                    If .SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ForcedConstantJctPressure Then
                        ' A forced ModelStatus is overwritten here. This differs from the control
                        ' and check valve branches, which keep STATUSjctPressureForced.
                        .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureDefined 'Fixes the problem that causes pressures to ramp above target.
                        .JPump.PumpState = Pump_Data.PumpStateEnum.ppState_ForcedOpen
                    ElseIf .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureForced Then
                        .JPump.PumpState = Pump_Data.PumpStateEnum.ppState_ForcedOpen
                    Else
                        ' Any pump not held at constant pressure or forced starts ForcedClosed.
                        .JPump.PumpState = Pump_Data.PumpStateEnum.ppState_ForcedClosed
                    End If

                ElseIf .JctType = Junction_Cls.JunctionTypeEnum.Valve Then

                    If .SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ForcedConstantJctPressure Then
                        .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureDefined
                        .JValve.ValveState = Valve_Data.ValveStateEnum.ppState_ForcedOpen
                    Else
                        .JValve.ValveState = Valve_Data.ValveStateEnum.ppState_Closed

                    End If
                ElseIf .JctType = Junction_Cls.JunctionTypeEnum.Spray Then
                    ' Sprays test forced status first, so a forced spray with constant pressure
                    ' keeps its forced status and opens.
                    If .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureForced Then
                        .JSpray.FlowState = Spray_Objects.Spray_SourceData.SprayFlowStateEnum.ppState_ForcedFlowOpen
                    ' FlowState is left as it was here, and only the status is reset.
                    ElseIf .SpecialConditionSolver = Junction_Cls.SpecialConditionSolverEnum.ForcedConstantJctPressure Then
                        .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureDefined
                    Else
                        .JSpray.FlowState = Spray_Objects.Spray_SourceData.SprayFlowStateEnum.ppState_ClosedNoFlow
                        .ModelStatus = Junction_Cls.ModelStatusEnum.STATUSjctPressureUndefined
                    End If
                End If
            End With
        Next IT

    End Sub

    ''' <summary>
    ''' Clamps InTemp between MinTemperatureLimit and MaxTemperatureLimit without changing InTemp.
    ''' With limits 250 and 500, an input of 600 gives 500, 200 gives 250, and 300 gives 300.
    ''' </summary>
    Friend Function TemperatureLimit(ByRef InTemp As Double) As Double
        'The purpose of this function is to set an enforced temperature limit on a junction.  At this time, this always ignores complex solution differences of dissociation and one parameter - two phase approach.
        TemperatureLimit = InTemp
        If IgnoreTPLimits Then Exit Function

        If InTemp > MaxTemperatureLimit Then TemperatureLimit = MaxTemperatureLimit
        ' The minimum is tested after the maximum, so if the minimum were above the maximum, low
        ' inputs would come back as the minimum.
        If InTemp < MinTemperatureLimit Then TemperatureLimit = MinTemperatureLimit

    End Function

    Private Sub CalcLegHydroPress()

    End Sub

End Module
