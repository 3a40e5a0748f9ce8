' Works out, for each solver direction, the pressure or temperature a junction presents on its
' inlet or outlet side, and classifies junctions by whether their flow, pressure or temperature is
' already fixed. InOutJctPress and InOutJctTemp each work in two stages: a Select on junction type
' fills an inlet and an outlet value, and then the requested direction picks one value or combines
' them. Closure codes in SolutionStatus (8, 9, 10) can replace that result. Is_Exit_Type feeds
' IsKnownPressure and IsKnownTemperature. The functions read the shared JctObj, PipeObj and
' SolverLegObj arrays and assign nothing to them. Option Compare Text makes the direction string
' tests in InOutJctTemp case-insensitive.
Option Compare Text

Partial Module SolveMod

	Friend Function HToPJctAvg(ByRef JctIndex As Integer, ByVal GPipe As Single, Optional ByRef OKZero As Boolean = True, Optional ByRef UsePartialPipe As Boolean = False) As Single
	End Function

	''' <summary>
	''' Returns True only when all three hold: the junction is a PUMP, its
	''' IsControlDischargePressurePump flag is set, and PumpCtrlState for it is at least 5.
	''' Otherwise it keeps the False set on the next line.
	''' </summary>
	Friend Function JctIsControlDischargePressurePump(ByVal JctIndex As Integer) As Boolean
		JctIsControlDischargePressurePump = False

		If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
			If JctObj(JctIndex).JPump.IsControlDischargePressurePump = True Then
				If PumpCtrlState(JctIndex) >= 5 Then JctIsControlDischargePressurePump = True
			End If
		End If
	End Function

	''' <summary>
	''' Same three-part test as the discharge version, but it reads the IsControlSuctionPressurePump
	''' flag. The PumpCtrlState threshold of 5 is the one IsKnownPressure also uses to treat a
	''' pump's pressure as known.
	''' </summary>
	Friend Function JctIsControlSuctionPressurePump(ByVal JctIndex As Integer) As Boolean
		JctIsControlSuctionPressurePump = False

		If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
			If JctObj(JctIndex).JPump.IsControlSuctionPressurePump = True Then
				If PumpCtrlState(JctIndex) >= 5 Then JctIsControlSuctionPressurePump = True
			End If
		End If
	End Function
	Private Function IsSubmergedPump(ByVal JctIndex As Integer) As Boolean
		If ErrorTrap Then On Error GoTo L0
		' Exit Function keeps the normal path out of the L0 logging block, which runs only when an
		' error jumps to it while ErrorTrap is set.
		Exit Function
L0:
		LogError("SOLVMOD3", "IsSubmergedPump", JctIndex, Err)
	End Function


    ''' <summary>
    ''' Direction codes: 1 reads the outlet value less the dynamic term, 2 reads the inlet value
    ''' less the dynamic term, 3 and 4 return the raw outlet or inlet value, 5 returns the larger of
    ''' the two and 6 the smaller. Any other code leaves the result at the Single default of 0.
    ''' </summary>
    Friend Function InOutJctPress(ByRef JctIndex As Integer, ByRef Direction As Integer) As Single
        'This function returns for either the static or stagnation case, the pressure of a junction
        'on a flow side when iteration is taking place on one side of the junction only.
        'Iterated pipe pressures must be compatible with the pressures calculated on the opposite
        'pipe being solved. To calculate the outlet pressure of an inlet pipe when iterating on the
        'outlet pipe, this function finds other aspects of the junction to obtain what the outlet
        'pressure ought to be to be consistent with the junction.
        'In some cases, it is the current estimate that is retained if other procedures cannot be
        'successful. The current estimate represents a constant state which the solver procedures
        'must continue to "solve". Accordingly, a return of 0 is made if no correct estimate can
        'be made. Such a return 0 also ensures that the change in the current value is zero.

        Dim Int1 As Integer, Int2 As Integer
        ' Each type branch fills these two values. A branch that assigns nothing leaves both at 0;
        ' Case 28 is one, so Direction 3 to 6 then return 0 unless a closure status applies.
        Dim JctPressIn As Single, JctPressOut As Single
        Dim DP As Single

        Dim SubmergedPump As Boolean

        ' When set, these replace the Direction 1 or Direction 2 result with
        ' GetSpecialOutputFlags(3, False). They are checked after the dynamic-pressure result has
        ' been computed, so the flag value always wins.
        Dim IgnoreIteratedPressure1 As Boolean
        Dim IgnoreIteratedPressure2 As Boolean


		'Pipe vars
		Dim Pipe1 As Integer
		Dim Pipe2 As Integer
		Dim UPSTREAMLEG As Integer
		Dim POSITION As Integer

		'JCT vars
		Dim JctType As Integer
		Dim JctStatus1 As Integer
		Dim JctStatus2 As Integer


        With JctObj(JctIndex)
            Pipe1 = .PipeIndex(1)
            Pipe2 = .PipeIndex(2)

            ' Int1 and Int2 multiply the JctDynPress term for Direction 1 and 2. Setting one to 0
            ' returns that side's pressure unchanged. For example, with an outlet of 105 and a
            ' dynamic term of 2, Int1 = 1 gives 103 and Int1 = 0 gives 105.
            Int1 = 1
            Int2 = 1
            'Value which may be cancelled when iteration is not on one side of the junction.

            IgnoreIteratedPressure1 = False
            'Ignore side or not.
            IgnoreIteratedPressure2 = False
            'Ignore opposite side or not.

            JctType = .JctType
            Select Case JctType
                Case 1
                    ' Two pipes meet at a non-flow junction, so each side uses the pipe-end
                    ' stagnation pressure. If Pipe1 touches the junction at its end 2, Pipe1
                    ' supplies the outlet value and Pipe2 the inlet value; otherwise the roles
                    ' swap. The FindPipeEndpoint result is used directly as the end index.
                    If .NumberOfPipes = 2 And .FlowJct = 0 Then
                        '2 pipes, internal junction.
                        JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                        JctStatus2 = FindPipeEndpoint(Pipe2, JctIndex)
                        If JctStatus1 = 2 Then
                            JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                            JctPressIn = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                        Else
                            JctPressIn = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                            JctPressOut = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                        End If
                    Else
                        '3 or more pipes, internal junction; or only 1 pipe or one closed leg.
                        'Find leg path direction from the leg state given in the junction.
                        UPSTREAMLEG = .JctInWhichLeg
                        'note there can be only one upstream leg.
                        If UPSTREAMLEG = 0 Then
                            JctPressOut = .OutputPressureStag
                            JctPressIn = .OutputPressureStag
                        ElseIf SolverLegObj(UPSTREAMLEG).ChokeStatus <= 1 Then
                            JctPressOut = .OutputPressureStag
                            JctPressIn = .OutputPressureStag
                        Else
                            POSITION = .LegPositionIndex
                            If POSITION <= 0 Then
                                JctPressOut = .OutputPressureStag
                                JctPressIn = .OutputPressureStag
                            Else 'Solve for the Pipe attached to the Junction on the upstream leg.
                                ' The sign of FlowLeg picks which pipe of the leg sits at the
                                ' junction. For example, with POSITION 3, a FlowLeg of 0 or more
                                ' takes PipeIndex(3), and a negative FlowLeg takes PipeIndex(4).
                                If SolverLegObj(UPSTREAMLEG).FlowLeg >= 0 Then
                                    Pipe1 = SolverLegObj(UPSTREAMLEG).PipeIndex(POSITION)
                                Else
                                    Pipe1 = SolverLegObj(UPSTREAMLEG).PipeIndex(POSITION + 1)
                                End If
                                ' For a choked pipe, both sides get the junction stagnation
                                ' pressure less the pipe's loss at whichever end meets the
                                ' junction: DP_Out at end 2, DP_In at end 1. If neither end
                                ' matches, both values stay at 0.
                                If PipeObj(Pipe1).ChokeStatus = ChokeParams.UNCHOKED Then
                                    JctPressOut = .OutputPressureStag
                                    JctPressIn = .OutputPressureStag
                                ElseIf PipeObj(Pipe1).JctIndexAtPipeEnd(2) = JctIndex Then
                                    JctPressOut = .OutputPressureStag - DP_Out(Pipe1)
                                    JctPressIn = JctPressOut
                                ElseIf PipeObj(Pipe1).JctIndexAtPipeEnd(1) = JctIndex Then
                                    JctPressOut = .OutputPressureStag - DP_In(Pipe1)
                                    JctPressIn = JctPressOut
                                End If
                            End If
                        End If
                    End If
                Case JunctionTypeEnum.TANK
                    ' With one pipe, DP_Jct is compared with the GetSpecialOutputFlags(0, True)
                    ' threshold. Above it, DP is added on the outlet side or taken off the inlet
                    ' side, depending on the sign of PipeIndexSigned(1). For example, a stagnation
                    ' of 100 and a DP of 5 give an outlet of 105 and an inlet of 100 when the sign
                    ' is positive, and an outlet of 100 and an inlet of 95 when it is negative.
                    If .NumberOfPipes = 1 Then
                        DP = DP_Jct(JctIndex)
                        If DP > GetSpecialOutputFlags(0, True) Then
                            If .PipeIndexSigned(1) > 0 Then
                                'Pick a pipes flow and direction (almost).
                                JctPressOut = .OutputPressureStag + DP
                                If PipeObj(.PipeIndex(1)).ChokeStatus = ChokeParams.UNCHOKED Then
                                    JctPressIn = .OutputPressureStag
                                Else
                                    JctPressIn = .OutputPressureStag
                                    IgnoreIteratedPressure2 = True
                                    'Set unchoked pipe flow will adjust DP.
                                End If
                            Else
                                JctPressOut = .OutputPressureStag
                                JctPressIn = .OutputPressureStag - DP
                            End If
                        Else
                            ' At or below the threshold, DP itself becomes the pressure on the
                            ' pipe's side instead of being an offset.
                            If .PipeIndexSigned(1) > 0 Then
                                JctPressOut = DP
                                JctPressIn = .OutputPressureStag
                            Else
                                JctPressOut = .OutputPressureStag
                                JctPressIn = DP
                            End If
                        End If
                    Else
                        ' With a pipe count other than one, both sides report the stagnation
                        ' pressure, and both Direction 1 and Direction 2 are replaced by the flag.
                        JctPressOut = .OutputPressureStag
                        JctPressIn = .OutputPressureStag
                        IgnoreIteratedPressure1 = True
                        IgnoreIteratedPressure2 = True
                    End If
                Case 3
                    ' A single pipe: the pipe-end pressure fills the outlet side when
                    ' PipeIndexSigned(1) is positive and the inlet side otherwise, and the
                    ' junction stagnation pressure fills the other side.
                    JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                    If .PipeIndexSigned(1) > 0 Then
                        JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                        JctPressIn = .OutputPressureStag
                    Else
                        JctPressOut = .OutputPressureStag
                        JctPressIn = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                    End If
                Case 4
                    If .NumberOfPipes = 1 Then
                        DP = DP_Jct(JctIndex)
                        If DP > GetSpecialOutputFlags(0, True) Then
                            If .PipeIndexSigned(1) > 0 Then
                                JctPressOut = .OutputPressureStag + DP
                                ' When JPresKnown.Stagnation is 1, the inlet value depends on
                                ' Direction. Direction 2 uses the static pressure with no dynamic
                                ' subtraction, and Direction 4 uses stagnation. For Direction 1
                                ' and 3 the inlet stays unset, but those directions read only the
                                ' outlet value.
                                If .JPresKnown.Stagnation = 1 Then
                                    If Direction = 2 Then
                                        JctPressIn = .OutputPressureStatic
                                        Int2 = 0
                                    ElseIf Direction = 4 Then
                                        JctPressIn = .OutputPressureStag
                                    End If
                                Else
                                    ' When stagnation is not known, a nonzero DP under Direction 2
                                    ' flags that side instead of giving it a value.
                                    If DP <> 0 And Direction = 2 Then
                                        IgnoreIteratedPressure2 = True
                                    Else
                                        JctPressIn = .OutputPressureStag
                                    End If
                                End If
                                ' A choked pipe or StaticKChoked makes Direction 4 return the flag
                                ' through SubmergedPump when stagnation is known. Otherwise it
                                ' flags Direction 2.
                                If PipeObj(.PipeIndex(1)).ChokeStatus <> 0 Or .JPresKnown.StaticKChoked = True Then
                                    If .JPresKnown.Stagnation = 1 Then
                                        SubmergedPump = True
                                    Else
                                        IgnoreIteratedPressure2 = True
                                    End If
                                End If
                            Else
                                ' For a negative signed index, the inlet is the stagnation
                                ' pressure less DP. The outlet follows the mirror rule: static
                                ' with no dynamic term for Direction 1, and stagnation for
                                ' Direction 3 or when stagnation is not known.
                                JctPressIn = .OutputPressureStag - DP
                                If .JPresKnown.Stagnation = 1 Then
                                    If Direction = 1 Then
                                        JctPressOut = .OutputPressureStatic
                                        Int1 = 0
                                    ElseIf Direction = 3 Then
                                        JctPressOut = .OutputPressureStag
                                    End If
                                Else
                                    JctPressOut = .OutputPressureStag
                                End If
                            End If
                        Else
                            If .PipeIndexSigned(1) > 0 Then
                                JctPressOut = DP
                                JctPressIn = .OutputPressureStag
                            Else
                                JctPressOut = .OutputPressureStag
                                JctPressIn = DP
                            End If
                        End If
                    Else
                        JctPressOut = .OutputPressureStag
                        JctPressIn = .OutputPressureStag
                        IgnoreIteratedPressure1 = True
                        IgnoreIteratedPressure2 = True
                    End If
                Case JunctionTypeEnum.VALVE
                    ' An exit-type valve: the outlet is the stagnation pressure plus DP_Out of
                    ' Pipe1, and Int2 = 0 makes Direction 2 return the stagnation pressure as is.
                    ' Other valves read both pipe ends.
                    If .JValve.ExitType = -1 Then
                        'Exit type outlet.
                        JctPressOut = .OutputPressureStag + DP_Out(Pipe1)
                        JctPressIn = .OutputPressureStag
                        Int2 = 0
                    Else
                        JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                        JctStatus2 = FindPipeEndpoint(Pipe2, JctIndex)
                        JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                        JctPressIn = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                    End If
                Case 9
                    ' For PRV, PSV or FCV junctions, a pipe with SolutionStatus 8 or 9 (Pipe1) or
                    ' 8 or 10 (Pipe2) gives GetSpecialOutputFlags(4, False) instead of its end
                    ' pressure.
                    If JctIsPRV(JctIndex) Or JctIsPSV(JctIndex) Or JctIsFCV(JctIndex) Then
                        If PipeObj(Pipe1).SolutionStatus <> 8 And PipeObj(Pipe1).SolutionStatus <> 9 Then
                            JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                            JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                        Else
                            JctPressOut = GetSpecialOutputFlags(4, False)
                        End If
                        If PipeObj(Pipe2).SolutionStatus <> 8 And PipeObj(Pipe2).SolutionStatus <> 10 Then
                            JctStatus2 = FindPipeEndpoint(Pipe2, JctIndex)
                            JctPressIn = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                        Else
                            JctPressIn = GetSpecialOutputFlags(4, False)
                        End If
                    Else
                        JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                        JctStatus2 = FindPipeEndpoint(Pipe2, JctIndex)
                        JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                        JctPressIn = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                    End If
                Case 10
                    JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                    JctStatus2 = FindPipeEndpoint(Pipe2, JctIndex)
                    JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                    JctPressIn = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                Case JunctionTypeEnum.ORIFICE
                    If .JOrifice.ExitType = -1 Then
                        'Exit type outlet.
                        JctPressOut = .OutputPressureStag + DP_Out(Pipe1)
                        JctPressIn = .OutputPressureStag
                        Int2 = 0
                    Else
                        JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                        JctStatus2 = FindPipeEndpoint(Pipe2, JctIndex)
                        JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                        JctPressIn = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                    End If
                Case JunctionTypeEnum.SPRAY
                    ' One open leg: UPSTREAMLEG holds a signed pipe index, and its absolute value
                    ' gives the pipe. Above the DP threshold, the side away from the pipe keeps
                    ' stagnation with its dynamic term removed through Int1 or Int2. The other
                    ' side adds DP scaled by Sign of the pipe's flow.
                    If .NumOpenLegsAtJct = 1 Then
                        UPSTREAMLEG = .GetFirstOpenUpstreamPipeIndex(True)
                        Pipe1 = Math.Abs(UPSTREAMLEG)
                        DP = DP_Jct(JctIndex)
                        If DP > GetSpecialOutputFlags(0, True) Then
                            If UPSTREAMLEG > 0 Then
                                JctPressOut = .OutputPressureStag + DP * Sign(PipeObj(Pipe1).OutputFlowPipe, True)
                                JctPressIn = .OutputPressureStag
                                Int2 = 0
                            Else
                                JctPressOut = .OutputPressureStag
                                JctPressIn = .OutputPressureStag + (DP * Sign(UPSTREAMLEG * PipeObj(Pipe1).OutputFlowPipe, True))
                                Int1 = 0
                            End If
                        Else
                            If UPSTREAMLEG > 0 Then
                                JctPressOut = DP
                                JctPressIn = .OutputPressureStag
                            Else
                                JctPressOut = .OutputPressureStag
                                JctPressIn = DP
                            End If
                        End If
                    Else
                        ' With more than one open leg, the inlet is P_Exit with no dynamic term
                        ' and Direction 1 is flagged.
                        JctPressOut = .OutputPressureStag
                        JctPressIn = P_Exit(JctIndex)
                        Int2 = 0
                        IgnoreIteratedPressure1 = True
                    End If
                Case JunctionTypeEnum.PUMP
                    ' A pump that is not a flow pump and has SpecialConditionSolver 0 gets its
                    ' inlet from the stagnation pressure plus CompressorDP at Pipe1's flow.
                    ' Otherwise the inlet is the stagnation pressure less DP_In of Pipe2. The
                    ' outlet is always the stagnation pressure.
                    If (JctIsFlowPump(JctIndex) = False) And (.SpecialConditionSolver = 0) Then
                        JctPressOut = .OutputPressureStag
                        JctPressIn = .OutputPressureStag + CompressorDP(JctIndex, PipeObj(Pipe1).OutputFlowPipe, False, -1, False, False, -1)
                    Else
                        JctPressOut = .OutputPressureStag
                        JctPressIn = .OutputPressureStag - DP_In(Pipe2)
                    End If
                Case JunctionTypeEnum.RELIEF_VALVE
                    ' ValveType 1 reads both pipe ends. Types 2 and 3 take the inlet from P_Exit
                    ' with no dynamic term, and type 3 also flags Direction 1. Any other ValveType
                    ' leaves both values at 0.
                    Select Case .JReliefValve.ValveType
                        Case 1
                            JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                            JctStatus2 = FindPipeEndpoint(Pipe2, JctIndex)
                            JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                            JctPressIn = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                        Case 2
                            JctPressOut = .OutputPressureStag + DP_Jct(JctIndex)
                            JctPressIn = P_Exit(JctIndex)
                            Int2 = 0
                        Case 3
                            JctPressOut = .OutputPressureStag
                            JctPressIn = P_Exit(JctIndex)
                            Int2 = 0
                            IgnoreIteratedPressure1 = True
                    End Select
                Case 7, 27
                    ' More than two open legs use stagnation on both sides. Otherwise the same
                    ' upstream-leg logic as the internal junction case picks a choked pipe's loss.
                    If .NumOpenLegsAtJct > 2 Then
                        'Closed at limit of solution for inlets/outlets in function JunctionSolver.
                        JctPressOut = .OutputPressureStag
                        JctPressIn = .OutputPressureStag
                    Else
                        UPSTREAMLEG = .JctInWhichLeg
                        If UPSTREAMLEG = 0 Then
                            JctPressOut = .OutputPressureStag
                            JctPressIn = .OutputPressureStag
                        ElseIf SolverLegObj(UPSTREAMLEG).ChokeStatus <= 1 Then
                            JctPressOut = .OutputPressureStag
                            JctPressIn = .OutputPressureStag
                        Else
                            POSITION = .LegPositionIndex
                            If POSITION <= 0 Then
                                JctPressOut = .OutputPressureStag
                                JctPressIn = .OutputPressureStag
                            Else 'Solve for the Pipe attached to the Junction on the upstream leg.
                                If SolverLegObj(UPSTREAMLEG).FlowLeg >= 0 Then
                                    Pipe1 = SolverLegObj(UPSTREAMLEG).PipeIndex(POSITION)
                                Else
                                    Pipe1 = SolverLegObj(UPSTREAMLEG).PipeIndex(POSITION + 1)
                                End If
                                If PipeObj(Pipe1).ChokeStatus = ChokeParams.UNCHOKED Then
                                    JctPressOut = .OutputPressureStag
                                    JctPressIn = .OutputPressureStag
                                ElseIf PipeObj(Pipe1).JctIndexAtPipeEnd(2) = JctIndex Then
                                    JctPressOut = .OutputPressureStag - DP_Out(Pipe1)
                                    JctPressIn = JctPressOut
                                ElseIf PipeObj(Pipe1).JctIndexAtPipeEnd(1) = JctIndex Then
                                    JctPressOut = .OutputPressureStag - DP_In(Pipe1)
                                    JctPressIn = JctPressOut
                                End If
                            End If
                        End If
                    End If
                Case 28
                Case Else
                    ' Dead-end types report stagnation on both sides, and every other type reads
                    ' the pressures at the ends of Pipe1 and Pipe2.
                    If IsDeadEndType(JctIndex) = True Then
                        JctPressOut = .OutputPressureStag
                        JctPressIn = .OutputPressureStag
                    Else
                        JctStatus1 = FindPipeEndpoint(Pipe1, JctIndex)
                        JctStatus2 = FindPipeEndpoint(Pipe2, JctIndex)
                        JctPressOut = PipeObj(Pipe1).OutputPressureStag(JctStatus1)
                        JctPressIn = PipeObj(Pipe2).OutputPressureStag(JctStatus2)
                    End If
            End Select

            Select Case Direction
                Case 1, 3
                    ' Status 8 or 10 closes the side read by Direction 1 and 3. JctDynPress is
                    ' still called when Int1 is 0, even though its product is then 0.
                    If .SolutionStatus = 8 Or .SolutionStatus = 10 Then
                        'Valves and orifices are closed on this side.
                        InOutJctPress = GetSpecialOutputFlags(4, False)
                    ElseIf Direction = 1 Then
                        InOutJctPress = JctPressOut - JctDynPress(JctIndex, 1, JctPressOut) * Int1
                        If IgnoreIteratedPressure1 = True Then
                            InOutJctPress = GetSpecialOutputFlags(3, False)
                        End If
                    ElseIf Direction = 3 Then
                        'This is a No-flow routine.
                        InOutJctPress = JctPressOut
                    End If
                Case 2, 4
                    ' Status 8 or 9 closes the side read by Direction 2 and 4.
                    If .SolutionStatus = 8 Or .SolutionStatus = 9 Then
                        'Valves and orifices are closed on this side.
                        InOutJctPress = GetSpecialOutputFlags(4, False)
                    ElseIf Direction = 2 Then
                        InOutJctPress = JctPressIn - JctDynPress(JctIndex, 2, JctPressIn) * Int2
                        If IgnoreIteratedPressure2 = True Then
                            InOutJctPress = GetSpecialOutputFlags(3, False)
                        End If
                    ElseIf Direction = 4 Then
                        'This is a no-flow routine.
                        If SubmergedPump = True Then
                            InOutJctPress = GetSpecialOutputFlags(3, False)

                        Else
                            InOutJctPress = JctPressIn
                        End If
                    End If
                ' Status 8 closes both sides, while status 10 or 9 returns the inlet or outlet
                ' value directly. Otherwise, for example, an outlet of 105 and an inlet of 100
                ' give 105 for Direction 5 and 100 for Direction 6.
                Case 5, 6
                    If .SolutionStatus = 8 Then
                        InOutJctPress = GetSpecialOutputFlags(4, False)
                    ElseIf .SolutionStatus = 10 Then
                        InOutJctPress = JctPressIn
                    ElseIf .SolutionStatus = 9 Then
                        InOutJctPress = JctPressOut
                    ElseIf Direction = 5 Then
                        InOutJctPress = CSng(Maximum(JctPressOut, JctPressIn))
                    Else
                        InOutJctPress = CSng(Minimum(JctPressOut, JctPressIn))
                    End If
            End Select
        End With
	End Function

	''' <summary>
	''' Direction is "Inlet", "Outlet" or "Accross" as spelled here, and any other string returns 0.
	''' StaticProps asks for static rather than stagnation temperatures, but the type 11 and TANK
	''' branches ignore it. Direction is also passed on to JctDynTemperature.
	''' </summary>
	Private Function InOutJctTemp(ByRef JctIndex As Integer, ByRef Direction As String, Optional ByRef StaticProps As Boolean = False) As Single
		'This function returns the in, out, or across temperature of a junction as required.

		'Pipe vars
		Dim PipeIndex1 As Integer
		Dim PipeIndex2 As Integer

		Dim JctStatus1 As Integer
		Dim JctStatus2 As Integer

		Dim TIn As Single
		Dim TOut As Single


        With JctObj(JctIndex)

            Select Case .JctType
                Case 11
                    TIn = .OutputTemperatureStag
                    TOut = TIn
                Case JunctionTypeEnum.TANK 'Follow upstream or downstream depending on tank type:
                    'Reversible flow does not mean that temperature is reversed..
                    If JctObj(JctIndex).JTank.TankType = 2 AndAlso XTSEnabled = True AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                        TIn = GetSpecialOutputFlags(3, False)
                        TOut = .OutputTemperatureStag
                    Else
                        ' Flow counts as entering when the pipe flow times the sign of the signed
                        ' index is positive. For example, a flow of -2 with a signed index of -5
                        ' gives 2, so the inlet takes the pipe-end temperature.
                        If .NumberOfPipes = 1 AndAlso PipeObj(.PipeIndex(1)).OutputFlowPipe * Math.Sign(.PipeIndexSigned(1)) > 0 Then
                            JctStatus1 = FindPipeEndpoint(.PipeIndex(1), JctIndex)
                            TIn = PipeObj(.PipeIndex(1)).OutputTemperatureStag(JctStatus1)
                        Else
                            TIn = .OutputTemperatureStag
                        End If
                        TOut = .OutputTemperatureStag
                    End If
                Case 4
                    If .NumberOfPipes = 1 AndAlso PipeObj(.PipeIndex(1)).OutputFlowPipe * Math.Sign(.PipeIndexSigned(1)) > 0 Then
                        JctStatus1 = FindPipeEndpoint(.PipeIndex(1), JctIndex)
                        If StaticProps Then
                            TIn = PipeObj(.PipeIndex(1)).OutputTemperatureStatic(JctStatus1)
                        Else
                            TIn = PipeObj(.PipeIndex(1)).OutputTemperatureStag(JctStatus1)
                        End If
                    Else
                        If StaticProps Then
                            ' With BalanceEnergy set and more than one pipe, stagnation is
                            ' returned even when static temperatures are requested.
                            If .JPresKnown.BalanceEnergy <> 0 AndAlso .NumberOfPipes > 1 Then
                                TIn = .OutputTemperatureStag
                            Else
                                TIn = .OutputTemperatureStatic
                            End If
                        Else
                            TIn = .OutputTemperatureStag
                        End If
                    End If
                    'Convert to static if needed.
                    If StaticProps Then
                        If .JPresKnown.BalanceEnergy <> 0 AndAlso .NumberOfPipes > 1 Then
                            TOut = .OutputTemperatureStag
                        Else
                            TOut = .OutputTemperatureStatic
                        End If
                    Else
                        TOut = .OutputTemperatureStag
                    End If
                Case 3
                    ' Position 0 uses the junction temperature, less JctDynTemperature when static
                    ' is requested. Position 1 reads the attached pipe end. Any other Position
                    ' leaves both temperatures at 0.
                    If .JFlowKnown.Position = 0 Then
                        If Not StaticProps Then
                            TIn = .OutputTemperatureStag
                        Else
                            TIn = .OutputTemperatureStag - JctDynTemperature(JctIndex, Direction)
                        End If
                        TOut = TIn
                    ElseIf .JFlowKnown.Position = 1 Then
                        PipeIndex1 = .PipeIndex(1)
                        JctStatus1 = FindPipeEndpoint(PipeIndex1, JctIndex)
                        If Not StaticProps Then
                            TIn = PipeObj(PipeIndex1).OutputTemperatureStag(JctStatus1)
                        Else
                            TIn = PipeObj(PipeIndex1).OutputTemperatureStatic(JctStatus1)
                        End If
                        TOut = TIn
                    End If
                Case 1, 7
                    If Not StaticProps Then
                        TIn = .OutputTemperatureStag
                        TOut = TIn
                    Else
                        TIn = .OutputTemperatureStag - JctDynTemperature(JctIndex, Direction)
                        TOut = TIn
                    End If
                Case Else
                    ' A single pipe supplies both sides. Static values come from TStatic using
                    ' that pipe end's stagnation temperature, pressure, Mach number, gamma and Rg.
                    PipeIndex1 = .PipeIndex(1)
                    JctStatus1 = FindPipeEndpoint(PipeIndex1, JctIndex)
                    If .NumberOfPipes > 1 Then
                        PipeIndex2 = .PipeIndex(2)
                        JctStatus2 = FindPipeEndpoint(PipeIndex2, JctIndex)
                    Else
                        PipeIndex2 = PipeIndex1
                        JctStatus2 = JctStatus1
                    End If
                    If StaticProps = False Then
                        TIn = PipeObj(PipeIndex1).OutputTemperatureStag(JctStatus1)
                        TOut = PipeObj(PipeIndex2).OutputTemperatureStag(JctStatus2)
                    Else
                        With PipeObj(PipeIndex1)
                            TIn = TStatic(PipeIndex1, .OutputTemperatureStag(JctStatus1), .OutputPressureStag(JctStatus1), .OutputMachNumber(JctStatus1), .OutputGamma(JctStatus1), .OutputRg(JctStatus1), -1)
                        End With
                        With PipeObj(PipeIndex2)
                            TOut = TStatic(PipeIndex2, .OutputTemperatureStag(JctStatus2), .OutputPressureStag(JctStatus2), .OutputMachNumber(JctStatus2), .OutputGamma(JctStatus2), .OutputRg(JctStatus2), -1)
                        End With
                    End If
            End Select

            ' Closure rules match InOutJctPress: 8 or 10 close the inlet, 8 or 9 close the outlet,
            ' and any of the three closes "Accross". For example, an outlet of 310 and an inlet of
            ' 300 give 10 across.
            If Direction = "Inlet" Then
                If .SolutionStatus = 8 Or .SolutionStatus = 10 Then
                    InOutJctTemp = GetSpecialOutputFlags(4, False)
                Else
                    InOutJctTemp = TIn
                End If
            ElseIf Direction = "Outlet" Then
                If .SolutionStatus = 8 Or .SolutionStatus = 9 Then
                    InOutJctTemp = GetSpecialOutputFlags(4, False)
                Else
                    InOutJctTemp = TOut
                End If
            ElseIf Direction = "Accross" Then
                If .SolutionStatus = 8 Or .SolutionStatus = 10 Or .SolutionStatus = 9 Then
                    InOutJctTemp = GetSpecialOutputFlags(4, False)
                Else
                    InOutJctTemp = TOut - TIn
                End If
            End If
        End With

	End Function

    ''' <summary>
    ''' Returns True for a valve or orifice whose ExitType is -1, any relief valve of type 2, a type
    ''' 3 relief valve that is open with exactly one open leg, and a pump whose SubmergedPump is -1.
    ''' Everything else returns False.
    ''' </summary>
    Friend Function Is_Exit_Type(ByVal JctIndex As Integer) As Boolean
        Dim JctType As Integer

        If ErrorTrap Then On Error GoTo L0

        Is_Exit_Type = False

        With JctObj(JctIndex)
            JctType = .JctType
            If JctType = JunctionTypeEnum.VALVE Then
                If .JValve.ExitType = -1 Then
                    Return True
                End If
            ElseIf JctType = JunctionTypeEnum.RELIEF_VALVE Then
                Select Case .JReliefValve.ValveType
                    Case 2
                        Return True
                    Case 3
                        If .GetJctState = jctstatusEnum.jctstatusOpen And JctObj(JctIndex).NumOpenLegsAtJct = 1 Then
                            Return True
                        End If
                End Select
            ElseIf JctType = JunctionTypeEnum.ORIFICE Then
                If .JOrifice.ExitType = -1 Then
                    Return True
                End If
            Else
                If JctType = JunctionTypeEnum.PUMP Then
                    If JctObj(JctIndex).JPump.SubmergedPump = -1 Then
                        Return True
                    End If
                End If
            End If
        End With

' The normal path falls through this label into Exit Function, so any case not matched above
' returns the False set earlier.
L0:
        Exit Function

    End Function

	Private Function IsKnownFlow(ByRef JctIndex As Integer) As Boolean
		IsKnownFlow = False
        ' Known-flow junctions are FLOW_KNOWN, DEAD_END, flow pumps, dead-end types and FCVs, plus
        ' a spray that is not open with one open leg and a type 1 or 2 relief valve in the closed
        ' state.
        If JctObj(JctIndex).JctType = JunctionTypeEnum.FLOW_KNOWN Or JctObj(JctIndex).JctType = JunctionTypeEnum.DEAD_END Or JctIsFlowPump(JctIndex) = True Then
            IsKnownFlow = True
        ElseIf IsDeadEndType(JctIndex) Then
            IsKnownFlow = True
        ElseIf JctIsFCV(JctIndex) Then
            IsKnownFlow = True
        ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.SPRAY Then
            If SprayJctIsOpen(JctIndex, False) = False And (JctObj(JctIndex).NumOpenLegsAtJct = 1) Then
                IsKnownFlow = True
            End If
        ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE Then
            Select Case JctObj(JctIndex).JReliefValve.ValveType
                Case 1, 2
                    If JctObj(JctIndex).GetJctState() = jctstatusEnum.jctstatusClosed Then
                        If JctObj(JctIndex).JReliefValve.ValveType = 1 Or JctObj(JctIndex).JReliefValve.ValveType = 2 Then
                            IsKnownFlow = True
                        End If
                    End If
            End Select
        End If
	End Function
	Private Function IsKnownPressure(ByRef JctIndex As Integer) As Boolean
		'This function returns the true case if the final stage of a defined pressure for the specified
		'junction has been determined.
        With JctObj(JctIndex)
            ' Order matters. A TANK without a reference pressure matches this branch and skips
            ' every later test, so it returns the default False. The ModelStatus test comes after
            ' the type and exit tests, so only sprays, PRVs, PSVs and controlled pumps are turned
            ' off by a nonzero ModelStatus.
            If .JctType = JunctionTypeEnum.TANK Then
                If .JTank.IsReferencePressure = True Then Return True
            ElseIf .JctType = 4 Then
                Return True
            ElseIf .JctType = 28 Then
                Return True
            ElseIf (.JctType = 24 Or .JctType = 22 Or .JctType = 3) And .IsReferencePressure = True Then
                Return True
            ' Open exit-type valves and orifices, type 2 relief valves, and type 3 relief valves
            ' with a single open leg have a known pressure.
            ElseIf .GetJctState = jctstatusEnum.jctstatusOpen And ((.JctType = JunctionTypeEnum.VALVE And Is_Exit_Type(JctIndex) = True) Or (.JctType = JunctionTypeEnum.ORIFICE And Is_Exit_Type(JctIndex)) Or (.JctType = JunctionTypeEnum.RELIEF_VALVE And ReliefValveType(JctIndex) = 2) Or (.JctType = JunctionTypeEnum.RELIEF_VALVE And ReliefValveType(JctIndex) = 3 And .NumOpenLegsAtJct = 1)) Then
                Return True
            ElseIf .ModelStatus <> 0 Then
                Return False
            ElseIf .JctType = JunctionTypeEnum.SPRAY And .NumOpenLegsAtJct = 1 Then
                Return True
            ElseIf JctIsPRV(JctIndex) = True Then
                Return True
            ElseIf JctIsPSV(JctIndex) = True Then
                Return True
            ElseIf PumpCtrlState(JctIndex) >= 5 Then
                Return True
            Else
                Return False

            End If
        End With
	End Function

	Private Function IsKnownTemperature(ByRef JctIndex As Integer) As Boolean
		'This function returns the true case if the final stage of a defined temperature for the specified
        'junction has been determined.
        With JctObj(JctIndex)
            ' Types 3, 4 and SPRAY always count as known, while a TANK counts only when its
            ' initial conditions are known. Any other type counts only when Is_Exit_Type holds.
            If .JctType = 3 Or .JctType = JunctionTypeEnum.TANK Or .JctType = 4 Or .JctType = JunctionTypeEnum.SPRAY Then
                If .JctType = JunctionTypeEnum.TANK Then
                    If .JTank.KnownInitialConditions Then
                        Return True
                    Else
                        Return False
                    End If
                End If
                Return True
            ElseIf Is_Exit_Type(JctIndex) Then
                Return True
            Else
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Matches signed indices in the first two slots only, so the sign must agree. For example, a
    ''' slot holding -7 does not match a Pipe of 7.
    ''' </summary>
    Private Function IsPipeInFlow(ByRef jct As Integer, ByRef Pipe As Integer) As Boolean
        If JctObj(jct).PipeIndexSigned(1) = Pipe Or JctObj(jct).PipeIndexSigned(2) = Pipe Then
            Return True
        Else
            Return False
        End If
    End Function
End Module
