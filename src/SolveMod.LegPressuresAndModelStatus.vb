' Propagates solved junction pressures along solver legs into their pipes, marks the pipes and
' junctions of a leg as selected, and assigns model status and "closed by" tags to pipes,
' junctions and legs. It also flags fluid-source junctions and converts mixture fractions. All
' routines work on shared module-level arrays (SolverLegObj, PipeObj, JctObj, DP_In, C_System,
' JctFluidSource), so their results are left in those objects rather than returned. SetModelStatus
' may rebuild the legs through DetermineLegsNew before and after its work, and leg-closing is
' repeated until a full pass closes nothing more. SetLegPressures reads and advances the
' solution-status codes 0, 8, 9 and 10 on pipes and junctions, and reports through AtEnd when a
' leg end is finished.
Option Strict Off
Option Explicit On

Imports System.Numerics

Partial Module SolveMod

    ''' <summary>
    ''' Walks one leg, starting at InitialJctIndex and going pipe by pipe toward the leg's opposite
    ''' end junction, and on each step copies the results of the junction just left into the pipe
    ''' through TransferJctResultsToPipe. Along the way it advances solution-status codes 8 to 9 or
    ''' 10, and 9 or 10 to 0, on pipes and junctions. AtEnd comes back -1 when a status reaches 0
    ''' through one of those transitions, when no next pipe can be found, or when the stop junction
    ''' is reached with the last pipe's status at 0. Otherwise it comes back 0.
    ''' </summary>
    Public Sub SetLegPressures(ByVal Leg As Integer, ByVal InitialJctIndex As Integer, ByVal LegEnd As Integer, ByRef AtEnd As Integer)
        Dim PrevJctIndex As Integer
        Dim JctIndex As Integer
        Dim pipeindex As Integer
        Dim NextPipe As Integer
        Dim otherpipe As Integer
        Dim DP As Double
        Dim JctEndPoint As Integer
        Dim I As Integer
        Dim pipeindexToClose As Integer
        Dim PrevJctReverseFlow As Boolean
        Dim OtherJctPipeEndPoint As Integer
        Dim OtherJctIndex As Integer
        Dim LastTankJctIndex As Integer
        Dim j As Integer
        Dim PrevPipeIndex As Integer

        ' AtEnd is ByRef, so it is cleared here. Only the completion branches below set it to -1.
        AtEnd = 0
        JctIndex = InitialJctIndex
        ' LegEnd 1 starts on the leg's first pipe and stops at its last junction. LegEnd 2 starts
        ' on the last pipe and stops at the first junction, so the walk always heads toward the
        ' opposite end.
        With SolverLegObj(Leg)
            If LegEnd = 1 Then '1st end of leg
                pipeindex = SolverLegObj(Leg).PipeIndex(LegEnd)
                LastTankJctIndex = .LastJctIndex
            Else
                pipeindex = SolverLegObj(Leg).LastPipeIndex(False)
                LastTankJctIndex = .FirstJctIndex
            End If
        End With

        Do
            PrevJctIndex = JctIndex
            ' Steps across the current pipe. PrevJctIndex becomes the junction just left, and
            ' JctIndex becomes the junction at the pipe's far end.
            JctIndex = PipeObj(pipeindex).GetOtherJctIndex(JctIndex)
            ' Propagation stops before touching the pipe when the junction just left blocks flow:
            ' a closed control valve, a closed check valve, or a pump whose solver special
            ' condition is 1.
            If JctObj(PrevJctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE And JctObj(PrevJctIndex).GetJctState = IOFlowModule.jctstatusEnum.jctstatusClosed Then Exit Do 'check if the junction is a relief plate , don`t want to set the pressure any further up, exit do
            If JctObj(PrevJctIndex).JctType = JunctionTypeEnum.CHECK_VALVE And JctObj(PrevJctIndex).GetJctState = IOFlowModule.jctstatusEnum.jctstatusClosed Then Exit Do
            If JctObj(PrevJctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE And JctObj(PrevJctIndex).GetJctState = IOFlowModule.jctstatusEnum.jctstatusClosed Then
                ' A closed relief valve stops the walk only for ValveType 1, 2 or 4. Closed relief
                ' valves of any other type let propagation continue.
                Select Case JctObj(PrevJctIndex).JReliefValve.ValveType
                    Case 1, 2, 4 : Exit Do
                End Select
            ElseIf JctObj(PrevJctIndex).JctType = JunctionTypeEnum.PUMP And JctObj(PrevJctIndex).SpecialConditionSolver = 1 Then
                Exit Do
            End If
            ' Only junction type 17 adds a pressure change across the junction. Every other type
            ' passes its pressure through with DP = 0.
            Select Case JctObj(PrevJctIndex).JctType
                Case 17
                    ' With PumpCtrlState up to 3 the drop comes from CompressorDP at the pipe's
                    ' current flow. Otherwise the negated DP_FCV_or_PumpFlow value is used.
                    If PumpCtrlState(PrevJctIndex) <= 3 Then
                        Dim CompDP As Double
                        CompDP = CompressorDP(PrevJctIndex, PipeObj(pipeindex).OutputFlowPipe, False, -1.0F, False, False, -1.0F)
                        ' DP takes the sign of the pipe's flow through Sign. It is flipped once
                        ' more when the junction just left is the pipe's downstream end, so the
                        ' same compressor gives opposite signs depending on walk direction.
                        DP = CompDP * Sign(PipeObj(pipeindex).OutputFlowPipe, True)
                        If PipeObj(pipeindex).DownstreamJctIndex = PrevJctIndex Then DP = -DP
                    Else
                        DP = -DP_FCV_or_PumpFlow(PrevJctIndex, True)
                    End If
                Case Else
                    DP = 0.0#
            End Select
            'don`t want to add all the compressor into one jct if there is more than one in a leg don`t know how to so add the individual one
            JctEndPoint = FindPipeEndpoint(pipeindex, PrevJctIndex)
            OtherJctPipeEndPoint = FindPipeEndpoint(pipeindex, JctIndex)
            With PipeObj(pipeindex)
                ' A closed pipe (ModelStatus 1) ends the walk after receiving the junction
                ' results. Example: a pipe at status 8 reached at its end 2 moves to 9. A later
                ' walk from LegEnd 2 then finds 9, resets it to 0 and reports AtEnd.
                If .ModelStatus = 1 Then
                    If .SolutionStatus = 8 Then
                        If OtherJctPipeEndPoint = 2 Then
                            .SolutionStatus = 9
                        Else
                            .SolutionStatus = 10
                        End If
                    ElseIf .SolutionStatus = 10 And LegEnd = 1 Then
                        .SolutionStatus = 0
                        AtEnd = -1
                    ElseIf .SolutionStatus = 9 And LegEnd = 2 Then
                        .SolutionStatus = 0
                        AtEnd = -1
                    End If
                    TransferJctResultsToPipe(PrevJctIndex, pipeindex, DP, True, False)
                    Exit Do
                Else
                    ' An open pipe is marked solved (0) before the far junction is examined.
                    .SolutionStatus = 0
                End If
            End With

            ' The far junction does not pass flow. How its status is handled depends on whether it
            ' ends a branch, on which leg end this walk started from, and on its current solution
            ' status.
            If CanFlowGoThroughJct(JctIndex) = False Then
                ' Only one leg meets here, so the junction is a dead end and is simply marked
                ' solved.
                If JctObj(JctIndex).NumLegsAtJct = 1 Then 'closed end of branch
                    JctObj(JctIndex).SolutionStatus = 0
                    TransferJctResultsToPipe(PrevJctIndex, pipeindex, DP, True, False)
                ElseIf LegEnd = 1 Then 'tank or pressure known at end of leg
                    TransferJctResultsToPipe(PrevJctIndex, pipeindex, DP, True, False)
                    With JctObj(JctIndex)
                        ' A two-pipe junction at status 8 records which side has been reached: 9
                        ' when the arriving pipe is its first pipe, 10 otherwise. A second arrival
                        ' at status 10 completes it.
                        If .SolutionStatus = 8 And .NumberOfPipes = 2 Then
                            If .PipeIndex(1) = pipeindex Then
                                .SolutionStatus = 9
                            Else
                                .SolutionStatus = 10
                            End If
                        ElseIf .SolutionStatus = 10 Then
                            If .PipeIndexSigned(1) < 0 Then
                                OtherPipe = .PipeIndex(1)
                            ElseIf .PipeIndexSigned(2) < 0 Then
                                OtherPipe = .PipeIndex(2)
                            End If
                            .SolutionStatus = 0
                            AtEnd = -1
                        End If
                    End With
                Else
                    ' From LegEnd 2 the results are transferred with the third argument False, and
                    ' DP_In of the arriving pipe is filled from the junction pressures.
                    TransferJctResultsToPipe(PrevJctIndex, pipeindex, DP, False, False)
                    ' At status 9, DP_In holds the mismatch between this junction's stagnation
                    ' pressure and the previous junction's pressure corrected by the pipe's
                    ' hydrostatic DP. That correction is added when the pipe's end 1 is at the
                    ' previous junction and subtracted otherwise.
                    If JctObj(JctIndex).SolutionStatus = 9 Then
                        If JctEndPoint = 1 Then
                            DP_In(pipeindex) = JctObj(JctIndex).OutputPressureStag - (JctObj(PrevJctIndex).OutputPressureStag + PipeObj(pipeindex).PipeDP_Hydro)
                        Else
                            DP_In(pipeindex) = JctObj(JctIndex).OutputPressureStag - (JctObj(PrevJctIndex).OutputPressureStag - PipeObj(pipeindex).PipeDP_Hydro)
                        End If
                        JctObj(JctIndex).SolutionStatus = 0
                        AtEnd = -1
                    ElseIf JctObj(JctIndex).SolutionStatus = 8 And JctObj(JctIndex).NumberOfPipes = 2 Then
                        If JctEndPoint = 1 Then
                            DP_In(pipeindex) = JctObj(PrevJctIndex).OutputPressureStag + PipeObj(pipeindex).PipeDP_Hydro
                            JctObj(JctIndex).SolutionStatus = IOFlowModule.JctSolStatusEnum.jctstatusPressureKnownIn
                        Else
                            DP_In(pipeindex) = JctObj(PrevJctIndex).OutputPressureStag - PipeObj(pipeindex).PipeDP_Hydro
                            JctObj(JctIndex).SolutionStatus = 9
                        End If
                    End If
                End If
                ' Even after its status is updated, a junction that is closed, in solver special
                ' condition 1, or discarded by the convergence aid halts propagation here.
                If JctObj(JctIndex).SpecialConditionSolver = 1 Or JctObj(JctIndex).ModelStatus = IOFlowModule.Mod_StatEnum.discardedByConvergeAid Or JctObj(JctIndex).GetJctState = IOFlowModule.jctstatusEnum.jctstatusClosed Then
                    Exit Do
                End If
            ElseIf IsKnownPressure(JctIndex) = False Then
                TransferJctResultsToPipe(PrevJctIndex, pipeindex, DP, True, False)
                If JctObj(JctIndex).JctType = JunctionTypeEnum.THREE_WAY_VALVE And SolverLegObj(Leg).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                    'ignore solution
                ElseIf LegEnd = 2 And JctIndex = LastTankJctIndex Then
                    If JctObj(JctIndex).SolutionStatus = 9 Then
                        JctObj(JctIndex).SolutionStatus = 0
                        AtEnd = -1
                    ElseIf JctObj(JctIndex).SolutionStatus = 8 And JctObj(JctIndex).NumberOfPipes = 2 Then
                        JctObj(JctIndex).SolutionStatus = IOFlowModule.JctSolStatusEnum.jctstatusPressureKnownIn
                    Else
                        JctObj(JctIndex).SolutionStatus = 0
                    End If
                Else
                    JctObj(JctIndex).SolutionStatus = 0
                End If
            Else
                ' A known-pressure junction keeps its own pressure. The transfer uses the flags
                ' False and True, and its solution status is left untouched.
                TransferJctResultsToPipe(PrevJctIndex, pipeindex, DP, False, True)
            End If
            PrevJctIndex = JctIndex
            ' At the stop junction the pipe index is not advanced, so the final check after the
            ' loop reads the last pipe walked.
            If JctIndex <> LastTankJctIndex Then 'get new pipe back and get new end of pipe
                ' A two-pipe junction continues on whichever pipe did not bring the walk in.
                If JctObj(JctIndex).NumberOfPipes = 2 Then  'easy to get other pipe at junction
                    If JctObj(JctIndex).PipeIndex(1) = pipeindex Then
                        pipeindex = JctObj(JctIndex).PipeIndex(2)
                    Else
                        pipeindex = JctObj(JctIndex).PipeIndex(1)
                    End If
                Else 'have to find other pipe the hard way but want the one in the leg
                    ' With three or more pipes, the next pipe is the first other pipe whose
                    ' PipeInWhichLeg is this leg. If none matches, pipeindex stays 0 and the loop
                    ' ends.
                    PrevPipeIndex = pipeindex
                    pipeindex = 0
                    With JctObj(JctIndex)
                        For j = 1 To .NumberOfPipes
                            If .PipeIndex(j) <> PrevPipeIndex Then
                                If PipeObj(.PipeIndex(j)).PipeInWhichLeg = Leg Then
                                    pipeindex = .PipeIndex(j)
                                    Exit For
                                End If
                            End If

                        Next
                    End With
                End If
            End If
        Loop Until JctIndex = LastTankJctIndex Or pipeindex = 0
        ' No continuing pipe means the leg ended early, which counts as finished. At the stop
        ' junction the leg is finished only if the last pipe is solved.
        If pipeindex = 0 Then
            AtEnd = -1
        ElseIf JctIndex = LastTankJctIndex Then
            If PipeObj(pipeindex).SolutionStatus = 0 Then
                AtEnd = -1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marks a leg's pipes and junctions as Selected. ObjectType 1 selects pipes only, and
    ''' ObjectType 2 skips pipes. ObjectType 3 selects every junction reached. Every other value,
    ''' including 2, selects only junctions with at most two legs, leaving out fixed-flow
    ''' boundaries.
    ''' </summary>
    Private Sub SetLegSelected(ByRef LegIndex As Integer, ByRef ObjectType As Integer)
        Dim Index As Integer
        Dim sJct As Integer
        Dim SentFromPipe As Integer
        Dim I As Integer
        Dim J As Integer

        With SolverLegObj(LegIndex)
            For I = 1 To .NumPipes
                Index = .PipeIndex(I)
                ' Pipes are selected for every ObjectType except 2.
                If ObjectType <> 2 Then PipeObj(Index).Selected = True

                Do
                    ' SentFromPipe is never reset, so the two-pass inner loop runs only for the
                    ' first pipe. There it visits the leg's first junction and then the far end of
                    ' the first pipe. Each later pipe then steps once to its end opposite the
                    ' previously visited junction.
                    If SentFromPipe = 0 Then
                        SentFromPipe = 1
                        sJct = .FirstJctIndex
                    ElseIf PipeObj(Index).UpstreamJctIndex = sJct Then
                        SentFromPipe = 2
                        sJct = PipeObj(Index).DownstreamJctIndex
                    Else
                        SentFromPipe = 2
                        sJct = PipeObj(Index).UpstreamJctIndex
                    End If
                    ' If the walk runs into a missing junction index (0), selection stops for the
                    ' rest of the leg.
                    If sJct = 0 And SentFromPipe = 2 Then Exit Sub
                    If sJct > 0 And ObjectType <> 1 Then
                        If ObjectType = 3 Then
                            JctObj(sJct).Selected = True
                        Else
                            If JctObj(sJct).NumLegsAtJct <= 2 Then
                                ' Pressure-known and terminator junctions whose system curve is
                                ' fixed flow are not selected. Neither are branches with
                                ' boundary-flow units and a nonzero boundary flow.
                                If (JctObj(sJct).JctType = IOFlowModule.ObjectTypeEnum.otJctPresKnown Or JctObj(sJct).JctType = IOFlowModule.ObjectTypeEnum.otJctTerminator) And JctObj(sJct).SystemCurveIsFixedFlow = True Then
                                    'don`t want to reset the fixed flow solution
                                ElseIf JctObj(sJct).JctType = IOFlowModule.ObjectTypeEnum.otJctBranch Then
                                    If UnitsExist(JctObj(sJct).JBranch.BoundaryFlowUnits) = True And JctObj(sJct).JBranch.BoundaryFlow <> 0.0# Then
                                        'don`t want to reset the fixed flow solution
                                    Else
                                        JctObj(sJct).Selected = True
                                    End If
                                Else
                                    JctObj(sJct).Selected = True
                                End If
                            End If
                        End If
                    End If
                Loop Until SentFromPipe = 2 'this does 2 pipes
            Next I
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds open/closed model status for the whole model. It first resets statuses, then closes
    ''' legs for closed or discarded junctions and closed pipes. It then keeps closing legs that can
    ''' no longer carry flow, and finally tags leg-end junctions all of whose pipes are closed. With
    ''' no solver legs, only the selected objects are updated from their solver special conditions.
    ''' </summary>
    Friend Sub SetModelStatus(ByRef RunningSolver As Boolean, Optional ByRef ShowFormIterateMessages As Boolean = False, Optional ByRef ResetLegs As Boolean = True)
        Dim K As Integer
        Dim K1 As Integer
        Dim StatusC As Integer
        Dim closedby As String
        Dim I As Integer
        Dim J As Integer
        Dim JctStatus As Integer
        Dim CountClosePipes As Integer
        Dim OpenPipe As Integer
        Dim Temp As String
        Dim PipeIndex As Integer
        Dim ListLength As Integer
        Dim LegFirstPipeIndex As Integer
        Dim PipeLegIndex As Integer
        Dim OtherPipeIndex As Integer
        Dim PipeEndClosed As Boolean
        Dim LegIndex As Integer
        Dim LastTJct As Integer
        Dim N As Integer
        Dim nPipes As Integer
        Dim JuncIndexAtLeg As Integer
        Dim OK As Boolean
        Dim LegNumber As Integer
        Dim UpDown As Integer
        Dim JctStatusN As Integer
        Dim NumClosedPipes As Integer
        Dim J1 As JunctionCommon
        Dim p1 As Pipe_Cls
        Dim Str As String
        Dim AlreadyCheckLeg As Boolean
        Dim SpTxt As String

        If ResetLegs Then
            ' The legs are rebuilt before status is assigned. The first argument is True only when
            ' the solver is not running.
            If RunningSolver Then DetermineLegsNew(False, ShowFormIterateMessages) Else DetermineLegsNew(True, ShowFormIterateMessages)
        End If

        ' Without solver legs, each selected object's status follows its SpecialConditionSolver: 0
        ' opens it, -1 leaves it unchanged, 2 or 6 gives a junction status 2, and any other value
        ' closes it with a tag of "P" or "J" plus its number.
        If NumSolverLegObjs = 0 Then
            With SelectedObjs
                For I = 1 To .NumSelectedPipes
                    ' The selected index is stored in FormWorkspace.WorkspacePipeIndex, so that
                    ' shared field keeps the last selected pipe after the loop. The junction loop
                    ' below does the same with WorkspaceJctIndex.
                    FormWorkspace.WorkspacePipeIndex = .GetSelectedPipe(I)
                    If FormWorkspace.WorkspacePipeIndex <= UBound(PipeObj) Then
                        If Not PipeObj(FormWorkspace.WorkspacePipeIndex) Is Nothing Then
                            With PipeObj(FormWorkspace.WorkspacePipeIndex)
                                If .SpecialConditionSolver = 0 Then
                                    .ModelStatus = 0
                                    .PipeClosedBy = ""
                                ElseIf .SpecialConditionSolver <> -1 Then
                                    .ModelStatus = 1 '=-1 compressor pipe
                                    .PipeClosedBy = "P" & ToSTR(.Number)
                                End If
                            End With
                        End If
                    End If
                Next
                For I = 1 To .NumSelectedJcts
                    FormWorkspace.WorkspaceJctIndex = .GetSelectedJct(I)
                    If FormWorkspace.WorkspaceJctIndex <= UBound(JctObj) Then
                        If Not JctObj(FormWorkspace.WorkspaceJctIndex) Is Nothing Then
                            With JctObj(FormWorkspace.WorkspaceJctIndex)
                                If .SpecialConditionSolver = 0 Then
                                    .ModelStatus = 0
                                    .JctClosedBy = ""
                                ElseIf .SpecialConditionSolver = 2 Or .SpecialConditionSolver = 6 Then
                                    .ModelStatus = 2
                                    .JctClosedBy = ""
                                ElseIf .SpecialConditionSolver <> -1 Then
                                    .ModelStatus = 1 '=-1 compressor pipe
                                    .JctClosedBy = "J" & ToSTR(.Number)
                                End If
                            End With
                        End If
                    End If
                Next
            End With
        Else
            For J = 1 To MaxJctIndex
                With JctObj(J)
                    ' Junctions discarded by the convergence aid, discarded-not-here and pipe-T
                    ' junctions keep their status, as do category 4 pumps discarded by the
                    ' steady-state aid. Junctions discarded in transient keep theirs under XTS
                    ' analysis or when gscAccess is not Use. All others restart open.
                    If .ModelStatus = IOFlowModule.Mod_StatEnum.discardedByConvergeAid Or .ModelStatus = IOFlowModule.Mod_StatEnum.discardedNotHere Or .ModelStatus = IOFlowModule.Mod_StatEnum.statusPipeTJunction Then
                    ElseIf .JctType = ObjectTypeEnum.otJctPump AndAlso .JPump.PumpCategory = 4 AndAlso .ModelStatus = IOFlowModule.Mod_StatEnum.discardedBySteadyStateAid Then
                        'do nothing here
                    ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And .ModelStatus = IOFlowModule.Mod_StatEnum.discardedInTransient Then 'jctstatus=11
                        'do nothing here discarded by XTS
                    ElseIf FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse And .ModelStatus = IOFlowModule.Mod_StatEnum.discardedInTransient Then 'jctstatus=11
                    Else
                        .ModelStatus = 0
                    End If

                    ' Node junctions keep their ClosedBy tag through the reset. Every pipe is then
                    ' reset to open with an empty tag.
                    If .JctType <> IOFlowModule.ObjectTypeEnum.otJctNode Then .JctClosedBy = ""
                End With
            Next
            For PipeIndex = 1 To MaxPipeIndex
                PipeObj(PipeIndex).ModelStatus = 0
                PipeObj(PipeIndex).PipeClosedBy = ""
            Next
            For J = 1 To MaxJctIndex
                With JctObj(J)
                    ' JctStatus is used as a flag: any nonzero value, set to -1 below, asks for
                    ' the junction's legs to be closed and its status set to JctStatusN.
                    JctStatus = False
                    SpTxt = ""
                    ' A branch with special condition 2 that is not closed becomes a pipe-T
                    ' junction. Conditions 2 and 6 on any other type mark an analog junction with
                    ' status 2, and neither case closes legs.
                    If .SpecialCondition = 2 And .JctType = IOFlowModule.ObjectTypeEnum.otJctBranch AndAlso .GetJctState <> IOFlowModule.jctstatusEnum.jctstatusClosed Then
                        .ModelStatus = IOFlowModule.Mod_StatEnum.statusPipeTJunction
                    ElseIf (.SpecialCondition = 2 Or .SpecialCondition = 6) And .JctType <> IOFlowModule.ObjectTypeEnum.otJctBranch Then
                        .ModelStatus = 2 'this is a analog.junction
                    ElseIf .SpecialConditionSolver = 1 Or .ModelStatus = IOFlowModule.Mod_StatEnum.discardedByConvergeAid Then
                        JctStatus = -1
                        JctStatusN = IOFlowModule.Mod_StatEnum.discardedByConvergeAid
                        ' A valve with more than one pipe that was discarded by convergence aid is
                        ' only tagged; its legs are not closed. A valve closed in its window (special
                        ' condition 1) closes the leg it sits in, as LegClosedByInternalJct
                        ' (SOLVMOD2.MachAndMarchFlowCalcs.vb) takes a closed leg's inner junction in condition 1 to be.
                        If .JctType = IOFlowModule.ObjectTypeEnum.otJctValve And .NumberOfPipes > 1 And .SpecialConditionSolver <> 1 Then
                            JctStatus = 0
                            If .ModelStatus = IOFlowModule.Mod_StatEnum.discardedByConvergeAid Then .JctClosedBy = "J" & ToSTR(.Number)
                        End If
                        If .ModelStatus = IOFlowModule.Mod_StatEnum.discardedByConvergeAid Then JctStatusN = .ModelStatus
                    ElseIf .JctType = IOFlowModule.ObjectTypeEnum.otJctRelief Then
                        ' A three-position relief valve closes its legs only while open with
                        ' solver condition 0 or 5. An auto-control relief valve closes them
                        ' whenever it is open.
                        Select Case .JReliefValve.ValveType
                            Case IOFlowModule.ReliefValveTypeEnum.rvtypeThreePos
                                If .ModelStatus = 0 And (.SpecialConditionSolver = 0 Or .SpecialConditionSolver = 5) Then
                                    JctStatus = -1
                                    JctStatusN = .ModelStatus
                                End If
                            Case IOFlowModule.ReliefValveTypeEnum.rvtypeAutoControl
                                If .ModelStatus = 0 Then
                                    JctStatus = -1
                                    JctStatusN = .ModelStatus
                                End If
                            Case IOFlowModule.ReliefValveTypeEnum.rvtypeFCVControlOnOff
                                'do nothing, this jct type / control type doesn`t have closed condition
                        End Select
                    ElseIf IsDeadEndType(J) Then
                        JctStatus = -1
                        JctStatusN = .ModelStatus
                    ElseIf (.JctType = IOFlowModule.ObjectTypeEnum.otJctHoseReel) And .SpecialConditionSolver <> 0 Then
                        Select Case .SpecialConditionSolver
                            Case 3 'pipe 2 closed
                                PipeIndex = .PipeIndex(2)
                            Case 4
                                PipeIndex = .PipeIndex(3)
                            Case 1 'jct closed
                                PipeIndex = 0
                            Case Else
                                PipeIndex = 0
                        End Select
                        If PipeIndex > 0 Then
                            SpTxt = PipeObj(PipeIndex).PipeClosedBy & "J" & ToSTR(.Number)

                            LegIndex = PipeObj(PipeIndex).PipeInWhichLeg
                            If LegIndex > 0 Then
                                CloseLegByUser(LegIndex, SpTxt, StatusC)
                            End If
                        End If
                    End If
                    If JctStatus Then
                        ' Each leg meeting the junction is closed with a tag built from the leg's
                        ' first pipe tag plus "J" and the junction number. A junction inside a leg
                        ' (no legs meeting at it) closes its containing leg instead. If it belongs
                        ' to no leg, it is only tagged.
                        If JctObj(J).NumLegsAtJct > 0 Then
                            For K = 1 To JctObj(J).NumLegsAtJct
                                LegIndex = JctObj(J).LegsAtJct(K)
                                PipeIndex = SolverLegObj(LegIndex).PipeIndex(1)
                                If PipeIndex > 0 Then
                                    SpTxt = PipeObj(PipeIndex).PipeClosedBy & "J" & ToSTR(.Number)
                                    CloseLegByUser(LegIndex, SpTxt, StatusC)
                                End If
                                .ModelStatus = JctStatusN
                            Next
                        Else
                            LegIndex = JctObj(J).JctInWhichLeg
                            If LegIndex > 0 Then
                                PipeIndex = SolverLegObj(LegIndex).PipeIndex(1)
                                SpTxt = PipeObj(PipeIndex).PipeClosedBy & "J" & ToSTR(.Number)
                                CloseLegByUser(LegIndex, SpTxt, StatusC)
                                .ModelStatus = JctStatusN
                            Else
                                .ModelStatus = JctStatusN
                                .JctClosedBy = "J" & ToSTR(.Number)
                            End If
                        End If
                    End If

                End With
            Next
            ' Pipes with solver special condition 1 close their whole leg, or are tagged alone
            ' when they belong to no leg.
            For PipeIndex = 1 To MaxPipeIndex
                With PipeObj(PipeIndex)
                    If .SpecialConditionSolver = 1 Then
                        LegIndex = PipeObj(PipeIndex).PipeInWhichLeg
                        If LegIndex > 0 Then
                            LegFirstPipeIndex = SolverLegObj(LegIndex).PipeIndex(1)
                            SpTxt = .PipeClosedBy & "P" & ToSTR(.Number)
                            CloseLegByUser(LegIndex, SpTxt, StatusC)
                            .ModelStatus = 1
                        Else
                            .ModelStatus = 1
                            .PipeClosedBy = "P" & ToSTR(.Number)
                        End If
                    End If
                End With
            Next
            ' Starting at -1 forces one pass. Any pass that closes a leg sets it back to -1, so
            ' the loop repeats until a full pass closes nothing, since one closure can leave a
            ' neighbouring leg without flow.
            PipeLegIndex = -1
            Do While PipeLegIndex <> 0 'loop to going to in the leg until the 1st pipe is closed
                PipeLegIndex = 0
                For LegIndex = 1 To NumSolverLegObjs
                    For UpDown = 1 To 2
                        JuncIndexAtLeg = SolverLegObj(LegIndex).JctIndexAtEndPoint(UpDown)
                        OpenPipe = False
                        If JuncIndexAtLeg > 0 Then
                            ' Leg ends at control valves or pressure-known junctions are skipped
                            ' here unless the junction has at most one pipe or a fixed-flow system
                            ' curve. Such junctions can feed or drain a leg on their own.
                            If (JctObj(JuncIndexAtLeg).JctType <> IOFlowModule.ObjectTypeEnum.otJctCtrlValve And JctObj(JuncIndexAtLeg).JctType <> IOFlowModule.ObjectTypeEnum.otJctPresKnown) Or JctObj(JuncIndexAtLeg).NumberOfPipes <= 1 Or JctObj(JuncIndexAtLeg).SystemCurveIsFixedFlow = True Then
                                PipeIndex = SolverLegObj(LegIndex).PipeIndex(1)
                                If PipeIndex > 0 Then
                                    If PipeObj(PipeIndex).ModelStatus = 0 Then
                                        ' Despite its name, NumClosedPipes counts open pipes
                                        ' (ModelStatus 0) at the junction, plus one for each extra
                                        ' way flow can enter or leave. A pipe index returned as 0
                                        ' or less sets OpenPipe, which blocks closing.
                                        NumClosedPipes = 0
                                        For K = 1 To JctObj(JuncIndexAtLeg).NumberOfPipes
                                            OK = False
                                            PipeIndex = GetNthPipeIndex(JuncIndexAtLeg, K, OK)
                                            If PipeIndex > 0 Then
                                                If PipeObj(PipeIndex).ModelStatus = 0 Then
                                                    NumClosedPipes = NumClosedPipes + 1
                                                End If
                                            Else
                                                OpenPipe = True
                                            End If
                                        Next
                                        ' A branch with boundary flow, an open spray, and an
                                        ' on/off FCV relief valve in solver condition 2 or
                                        ' discarded by the convergence aid each count as one extra
                                        ' flow path.
                                        If JctObj(JuncIndexAtLeg).JctType = IOFlowModule.ObjectTypeEnum.otJctBranch Then
                                            If JctObj(JuncIndexAtLeg).JBranch.IsThereBoundaryFlow = True Then NumClosedPipes = NumClosedPipes + 1
                                        ElseIf JctObj(JuncIndexAtLeg).JctType = IOFlowModule.ObjectTypeEnum.otJctSpray Then
                                            If SprayJctIsOpen(JuncIndexAtLeg, True) Then NumClosedPipes = NumClosedPipes + 1
                                        ElseIf JctObj(JuncIndexAtLeg).JctType = IOFlowModule.ObjectTypeEnum.otJctRelief Then
                                            If JctObj(JuncIndexAtLeg).JReliefValve.ValveType = IOFlowModule.ReliefValveTypeEnum.rvtypeFCVControlOnOff Then
                                                If JctObj(JuncIndexAtLeg).SpecialConditionSolver = 2 Or JctObj(JuncIndexAtLeg).ModelStatus = IOFlowModule.Mod_StatEnum.discardedByConvergeAid Then NumClosedPipes = NumClosedPipes + 1
                                            End If
                                        End If
                                        ' Example: a three-pipe junction with two pipes already
                                        ' closed and this leg's first pipe open counts 1. No flow
                                        ' can pass, so the leg is closed and another pass is
                                        ' requested.
                                        If NumClosedPipes = 1 And JctObj(JuncIndexAtLeg).NumberOfPipes > 1 And OpenPipe = False Then
                                            Call BuildClosedByTags(JuncIndexAtLeg, LegIndex, SpTxt, PipeLegIndex)
                                            CloseLegByUser(LegIndex, SpTxt, StatusC)
                                            PipeLegIndex = -1
                                        ElseIf JctObj(JuncIndexAtLeg).JctType = IOFlowModule.ObjectTypeEnum.otJctSpray And JctObj(JuncIndexAtLeg).NumberOfPipes > 1 And Not String.IsNullOrEmpty(JctObj(JuncIndexAtLeg).JctClosedBy) Then
                                            'do not want to clean the closed by if the spray pipe is closed and there are more than two pipes
                                        Else
                                            JctObj(JuncIndexAtLeg).JctClosedBy = "" 'here issue with spray jct
                                        End If
                                    ElseIf JctObj(JuncIndexAtLeg).NumberOfPipes = 2 Then
                                        N = 0
                                        Call BuildClosedByTags(JuncIndexAtLeg, LegIndex, SpTxt, N)
                                        If N <> 0 Then
                                            CloseLegByUser(LegIndex, SpTxt, StatusC)
                                            PipeLegIndex = -1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
            Loop
            For LegIndex = 1 To NumSolverLegObjs
                For UpDown = 1 To 2
                    'see if all ends of leg have closed by`s
                    JuncIndexAtLeg = SolverLegObj(LegIndex).JctIndexAtEndPoint(UpDown)
                    If JuncIndexAtLeg > 0 Then
                        If String.IsNullOrEmpty(JctObj(JuncIndexAtLeg).JctClosedBy) Then
                            ' Leg ends at non-fixed-flow control valves or pressure-known
                            ' junctions with several pipes are tagged here when they have no tag
                            ' yet. Every pipe at them must already carry a non-empty ClosedBy tag.
                            If (JctObj(JuncIndexAtLeg).JctType = IOFlowModule.ObjectTypeEnum.otJctCtrlValve Or JctObj(JuncIndexAtLeg).JctType = IOFlowModule.ObjectTypeEnum.otJctPresKnown) And JctObj(JuncIndexAtLeg).NumberOfPipes > 1 And JctObj(JuncIndexAtLeg).SystemCurveIsFixedFlow = False Then
                                NumClosedPipes = 0
                                For K = 1 To JctObj(JuncIndexAtLeg).NumberOfPipes
                                    OK = False
                                    PipeIndex = GetNthPipeIndex(JuncIndexAtLeg, K, OK)
                                    If PipeIndex > 0 Then
                                        If String.IsNullOrEmpty(PipeObj(PipeIndex).PipeClosedBy) Then
                                            NumClosedPipes = 1
                                            Exit For
                                        End If
                                    End If
                                Next
                                If NumClosedPipes = 0 Then
                                    Call BuildClosedByTags(JuncIndexAtLeg, LegIndex, SpTxt, PipeLegIndex)
                                    ' The junction's status is derived from the built tag through
                                    ' GetStatusFromClosedBy.
                                    JctObj(JuncIndexAtLeg).JctClosedBy = SpTxt
                                    JctObj(JuncIndexAtLeg).ModelStatus = GetStatusFromClosedBy(SpTxt)
                                End If
                            End If
                        End If
                    End If
                Next
            Next
            ' When running the solver, the legs are rebuilt again so they reflect the closures
            ' just made.
            If ResetLegs And RunningSolver Then DetermineLegsNew(False, False)
            If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("Leaving SetModelStatus Error = " & Err.Description, 0, "", 8, 0, False)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes JctFluidSource for every junction: each flag is cleared and set again only for
    ''' the junction types listed below.
    ''' </summary>
    Public Sub SetUpFluidSource()
        Dim JctIndex As Integer
        For JctIndex = 1 To MaxJctIndex
            JctFluidSource(JctIndex) = False
            Select Case JctObj(JctIndex).JctType
                ' Types 2 and 4 are sources unless they connect two or more pipes and their
                ' BalanceEnergy is -1.
                Case 2
                    If JctObj(JctIndex).NumberOfPipes >= 2 And JctObj(JctIndex).JTank.BalanceEnergy = -1 Then
                    Else
                        JctFluidSource(JctIndex) = True
                    End If
                Case 4
                    If JctObj(JctIndex).NumberOfPipes >= 2 And JctObj(JctIndex).JPresKnown.BalanceEnergy = -1 Then
                    Else
                        JctFluidSource(JctIndex) = True
                    End If
                Case 3
                    ' Type 3 is a source only when its JFlowKnown Position is 0. A type 1 branch
                    ' is a source only for strictly positive boundary flow, so zero or negative
                    ' flow leaves it unflagged.
                    If JctObj(JctIndex).JFlowKnown.Position = 0 Then JctFluidSource(JctIndex) = True
                Case 1
                    If JctObj(JctIndex).JBranch.BoundaryFlow > 0 Then JctFluidSource(JctIndex) = True
            End Select
        Next JctIndex
    End Sub

    ''' <summary>
    ''' Static density at the end of PipeIndex that touches JctIndex, found through FindPipeEndpoint
    ''' and DensityStaticInPipe.
    ''' </summary>
    Friend Function GetRhoAtJct(ByRef JctIndex As Integer, ByRef PipeIndex As Integer) As Single
        Dim EndPoint As Integer
        EndPoint = FindPipeEndpoint(PipeIndex, JctIndex)
        GetRhoAtJct = DensityStaticInPipe(PipeIndex, EndPoint, -1.0E+20)
    End Function

    Private Function GetMuAtJct(ByRef JctIndex As Integer, ByRef PipeIndex As Integer) As Single

    End Function

    ''' <summary>
    ''' Sets row Index of C_System to the single pure fluid nFluid: every fraction becomes 0 and
    ''' then nFluid's becomes 1. nFluid must lie within the fluid range for the last write.
    ''' </summary>
    Private Sub SetPureConcentration(ByRef Index As Integer, ByRef nFluid As Integer)
        Dim I As Integer

        For I = 1 To NumberOfPureFluids
            C_System(Index, I) = 0.0#
        Next I
        C_System(Index, nFluid) = 1.0#
    End Sub

    ''' <summary>
    ''' Converts fractions by dividing by (MixType 1) or multiplying by (MixType 2) each fluid's
    ''' molecular weight from Mw_Prop, then renormalizes to sum 1. Any other MixType leaves
    ''' NewFraction's incoming values, which are still renormalized.
    ''' </summary>
    Private Sub SwitchMixtureFraction(ByVal MixType As Integer, ByRef OldFraction() As Single, ByRef NewFraction() As Single)
        'MixType = 1 switch from mass fraction to mole fraction
        'MixType = 2 switch from mole to mass
        Dim I As Integer
        Dim Total As Single
        Total = 0.0#
        For I = 1 To NumberOfPureFluids
            Select Case MixType
                Case 1
                    ' Example: mass fractions 0.5 and 0.5 with weights 2 and 32 give 0.25 and
                    ' 0.015625. After dividing by the total 0.265625, the mole fractions are about
                    ' 0.941 and 0.059.
                    NewFraction(I) = OldFraction(I) / Mw_Prop(I)
                Case 2
                    NewFraction(I) = OldFraction(I) * Mw_Prop(I)
            End Select

            Total = Total + NewFraction(I)
        Next I
        ' A zero total, for example all-zero input, leaves the unnormalized values in place rather
        ' than dividing by zero.
        If Total > 0 Then
            For I = 1 To NumberOfPureFluids
                NewFraction(I) = NewFraction(I) / Total
            Next I
        End If
    End Sub

End Module
