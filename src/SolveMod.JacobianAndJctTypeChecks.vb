' Builds the Jacobian for the junction-pressure equations and supplies the junction-type tests
' that decide which legs have set pressures, set flows or flows deducible from their neighbours.
' JacobianDiag clears DF, sizes it to NEQNS by NEQNS and fills the diagonal. JacobianOffDiag then
' adds cross terms into the same array, so the diagonal routine must run first. Both walk each
' equation's junction through JctNumOfEqn and its legs through LegsAtJct, and for a variable leg
' they use one magnitude, 0.5/sqrt(|dP|*R): negative on the diagonal and positive in the far
' junction's column. The Jct* predicates classify junctions by type, control mode and state, and
' MapKnownFlows repeatedly applies a flow balance at leg ends to reclassify legs before it
' recomputes leg flows and calls SetNEQNS.
Option Compare Text
Option Explicit On

#Const DEBUG_PRESSURE_FORCE_FRONT_TO_LINE_PACK = 1

Partial Module SolveMod

    '==================================================================================================
    ' JacobianDiag - creates the diagonal terms in the jacobian matrix (derivative of junction i with
    '                respect to pressure at junction i)(diagonal matrix)
    '              - this function is called from Solver, which calls this function once to reduce the
    '                number of times that are spent generating this matrix
    '==================================================================================================
    Private Sub JacobianDiag(ByRef DF(,) As Double)
        ' ReDim without Preserve discards DF and zeroes it, with both dimensions running from 0 to
        ' NEQNS; the loops below use only 1 to NEQNS, so row and column 0 stay zero.
        ' JacobianOffDiag adds into DF without clearing it, so it gives correct results only when
        ' called after this routine.
        ReDim DF(NEQNS, NEQNS)

        Dim JctIndex As Integer
        Dim N As Integer
        Dim j As Integer
        Dim jSign As Integer
        Dim PropPipeIndex As Integer
        Dim ThisPipeIndex As Integer
        Dim Pressure As Double
        Dim SolverLeg As SolverLegObject

        For j = 1 To NEQNS
            ' JctNumOfEqn maps row j to its junction, so each diagonal entry is the derivative of
            ' that junction's balance with respect to its own pressure.
            JctIndex = JctNumOfEqn(j)
            For N = 1 To JctObj(JctIndex).NumLegsAtJct
                ' jSign is the leg's orientation at this junction times the sign of the current
                ' leg flow, so each of +1 and -1 arises from two of the four orientation and flow
                ' combinations; it matters only for choked legs.
                jSign = CommonNumbers.Sign(JctObj(JctIndex).LegsAtJctSigned(N), True)
                ThisPipeIndex = JctObj(JctIndex).LegsAtJct(N)
                SolverLeg = SolverLegObj(ThisPipeIndex)
                jSign = jSign * CommonNumbers.Sign(SolverLeg.FlowLeg, True)
                ' A variable leg adds to the diagonal when it is unchoked (ChokeStatus 0 or 1),
                ' when it is at critical pressure, or when it is choked with jSign = -1; a choked,
                ' non-critical leg with jSign = +1 adds nothing here.
                If SolverLeg.LegType = SolverLegObject.legtypeEnum.legtypeVariable And (SolverLeg.ChokeStatus <= 1 Or jSign = -1 Or SolverLeg.CriticalPressureStatus = 1) Then
#If DEBUG_PRESSURE_FORCE_FRONT_TO_LINE_PACK > 0 Then
                    '! BIG ASSUMPTION HERE : Only one equation is set up at the first junction of a legpack element........ to make terms appear below the diagonal term
                    If SolverLeg.ChokeStatus <= 1 Or SolverLeg.CriticalPressureStatus = 1 Then
                        ' If unchoked or critical then take the front of leg pressure to be constant
                        If JctObj(JctIndex).LegsAtJctSigned(N) > 0 Then
                            ' flow direction is pointing to the first junction
                            PropPipeIndex = SolverLeg.FirstJctIndex
                            ' The far junction is the leg's first junction when the signed entry
                            ' is positive and its last junction otherwise, and dPAddLeg is added
                            ' or subtracted to match. JacobianOffDiag forms the negative of this
                            ' value, and because only Math.Abs(Pressure) is used, both routines
                            ' get the same magnitude.
                            Pressure = JctObj(PropPipeIndex).OutputPressureStag - JctObj(JctIndex).OutputPressureStag + SolverLeg.dPAddLeg
                        Else
                            PropPipeIndex = SolverLeg.LastJctIndex
                            Pressure = JctObj(PropPipeIndex).OutputPressureStag - JctObj(JctIndex).OutputPressureStag - SolverLeg.dPAddLeg
                        End If
                        ' A zero pressure difference or zero resistance is skipped so that no
                        ' division by zero occurs, and the leg then contributes nothing.
                        If Math.Abs(Pressure) > 0 And Math.Abs(SolverLeg.RLeg) > 0 Then
                            ' 0.5/sqrt(|dP|*R) is the derivative of sqrt(|dP|/R) with respect to
                            ' dP; for example, dP = 50 and RLeg = 2 give sqrt(100) = 10, so 0.05
                            ' is subtracted from the diagonal.
                            DF(j, j) = DF(j, j) - 0.5 / CommonNumbers.Sqrt(Math.Abs(Pressure) * SolverLeg.RLeg)
                        End If
                    Else
                        ' choked and not critical: the leg is only a function of its choke resistance
                        If Math.Abs(SolverLeg.RLegChoke) > 0 Then
                            ' Here the slope is the constant 1/RLegChoke, whatever the pressure
                            ' difference; for example, RLegChoke = 4 subtracts 0.25.
                            DF(j, j) = DF(j, j) - 1 / SolverLeg.RLegChoke
                        Else
                            Debug.Assert(False)
                        End If
                    End If
#End If
                End If
            Next
            ' Spray junctions and type-3 relief valve junctions add a term of their own, driven by
            ' P_Exit minus the junction's stagnation pressure, on top of their leg terms.
            If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_SPRAY Then
                Pressure = P_Exit(JctIndex) - JctObj(JctIndex).OutputPressureStag
                If Math.Abs(Pressure) > 0 Then
                    ' Only an open spray with a nonzero RSpray contributes, which also keeps the
                    ' divisions below finite.
                    If SprayJctIsOpen(JctIndex, False) And Not JctObj(JctIndex).JSpray.RSpray = 0 Then
                        ' Unchoked, the spray uses the same square-root slope as a leg. Choked, it
                        ' uses the constant 1/RSpray, subtracted when P_Exit is below the junction
                        ' pressure and added when it is above; for example, RSpray = 5 gives -0.2
                        ' or +0.2.
                        If Not JctObj(JctIndex).JSpray.IsChoked Then
                            DF(j, j) = DF(j, j) - 0.5 / CommonNumbers.Sqrt(Math.Abs(Pressure * JctObj(JctIndex).JSpray.RSpray))
                        ElseIf Pressure < 0 Then
                            DF(j, j) = DF(j, j) - 1 / JctObj(JctIndex).JSpray.RSpray
                        Else
                            DF(j, j) = DF(j, j) + 1 / JctObj(JctIndex).JSpray.RSpray
                        End If
                    End If
                End If
            ElseIf JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_RELIEF_VALVE Then
                ' Only an open type-3 relief valve with a nonzero RSpray gets this term, and the
                ' branches below follow the spray case exactly.
                If JctObj(JctIndex).JReliefValve.ValveType = 3 And ReliefValveJctIsOpen(JctIndex) And Not JctObj(JctIndex).JReliefValve.RSpray = 0 Then
                    Pressure = P_Exit(JctIndex) - JctObj(JctIndex).OutputPressureStag
                    If Math.Abs(Pressure) > 0 Then
                        If Not JctObj(JctIndex).JReliefValve.IsChoked Then
                            DF(j, j) = DF(j, j) - 0.5 / CommonNumbers.Sqrt(Math.Abs(Pressure * JctObj(JctIndex).JReliefValve.RSpray))
                        ElseIf Pressure < 0 Then
                            DF(j, j) = DF(j, j) - 1 / JctObj(JctIndex).JReliefValve.RSpray
                        Else
                            DF(j, j) = DF(j, j) + 1 / JctObj(JctIndex).JReliefValve.RSpray
                        End If
                    End If
                End If
            End If
            ' A diagonal that ends at exactly zero, for instance when every leg is non-variable
            ' and no spray or relief term applies, is set to 1 so that the diagonal is never zero.
            If DF(j, j) = 0 Then
                DF(j, j) = 1
            End If
        Next
    End Sub
    '===================================================================================================================
    ' JacobianOffDiag - computes the off-diagonal terms of the Jacobian matrix (derivative of each junction pressure
    '                with respect to all other junction pressures (except for branches where the flows are the variables)
    '                this function is called by Solver, which calls it once per Newton-Raphson iteration
    '		This function only contributes off-diagonal terms. In addition, the
    '		Jacobian contains the coefficients for the LHS of each equation.  The Jacobian is chosen to have positive
    '		values. Therefore, minus signs appear in some of the lines of code below.
    '		This function attempts to use the logic:
    '			If column pivot node pressure is increased, how will row node pressure change?
    '			Evaluation takes place between all pipe legs touching the row node and the col. node

    ' FlowGroup 1 = independent flows to be determined by this Newton solver
    ' FlowGroup 0 = dependent flow obtained from summation at this node.

    'Inputs:
    '	Numbers of subscript values and leg signs	Lp(j,k) and ljs(j,k)
    '	Junction and Leg Flows						Var%FlowJct[j], Flow[Lp(j,k)]
    '	Element resistance							R[Lpe]
    '
    'Outputs	Elements of the Jacobian			DF[j, kp]

    Private Sub JacobianOffDiag(ByRef DF(,) As Double)
        Dim eqNum As Integer
        Dim eqNum2 As Integer
        Dim JunctionPipeIndex As Integer
        Dim JctIndex As Integer           ' junction index
        Dim Pressure As Double
        Dim ThisPipeIndex As Integer
        Dim jSign As Integer
        Dim N As Integer
        Dim SolverLeg As SolverLegObject

        ' For every variable leg at its junction, each row eqNum gets a positive entry in the
        ' column of the junction at that leg's far end; non-variable legs add nothing.
        For eqNum = 1 To NEQNS
            JctIndex = JctNumOfEqn(eqNum)
            For N = 1 To JctObj(JctIndex).NumLegsAtJct
                jSign = CommonNumbers.Sign(JctObj(JctIndex).LegsAtJctSigned(N), True)
                ThisPipeIndex = JctObj(JctIndex).LegsAtJct(N)
                SolverLeg = SolverLegObj(ThisPipeIndex)
                jSign = jSign * CommonNumbers.Sign(SolverLeg.FlowLeg, True)
                ' If leg group is dependent or known, then IGNORE IT
                If SolverLeg.LegType = SolverLegObject.legtypeEnum.legtypeVariable Then ' leg group is independent
                    If JctObj(JctIndex).LegsAtJctSigned(N) > 0 Then
                        ' flow direction is pointing to the first junction
                        JunctionPipeIndex = SolverLeg.FirstJctIndex
                    Else
                        JunctionPipeIndex = SolverLeg.LastJctIndex
                    End If
                    ' The far junction is chosen exactly as in JacobianDiag, and JctEqnNumber
                    ' gives its row and column. A value of zero or less means it has no equation,
                    ' so there is no column to fill and the leg affects only the diagonal.
                    eqNum2 = JctObj(JunctionPipeIndex).JctEqnNumber

                    'if equation number of notice in the Jacobian is greater than 0 then it needs terms in the matrix
                    If eqNum2 > 0 Then
                        'leg not choked or critical
                        If SolverLeg.ChokeStatus <= 1 Or SolverLeg.CriticalPressureStatus = 1 Then
                            ' This is the same far-end pressure difference as in JacobianDiag with
                            ' the opposite sign, which leaves the magnitude used below unchanged.
                            If JctObj(JctIndex).LegsAtJctSigned(N) > 0 Then
                                Pressure = JctObj(JctIndex).OutputPressureStag - JctObj(JunctionPipeIndex).OutputPressureStag - SolverLeg.dPAddLeg
                            Else
                                Pressure = JctObj(JctIndex).OutputPressureStag - JctObj(JunctionPipeIndex).OutputPressureStag + SolverLeg.dPAddLeg
                            End If
                            If Math.Abs(Pressure) > 0 And Math.Abs(SolverLeg.RLeg) > 0 Then
                                ' This adds the 0.5/sqrt(|dP|*R) that JacobianDiag subtracts, so
                                ' for a leg whose ends both have equations, the leg's entries in
                                ' this row sum to zero; for example, dP = 50 and RLeg = 2 put
                                ' +0.05 here and -0.05 on the diagonal.
                                DF(eqNum, eqNum2) = DF(eqNum, eqNum2) + 0.5 / CommonNumbers.Sqrt(Math.Abs(Pressure) * SolverLeg.RLeg)
                            End If
                        Else
                            'leg is choked so its only a function of its upstream junction/pressure
                            If jSign = 1 Then
                                ' A choked, non-critical leg gets an off-diagonal entry only when
                                ' jSign = +1, the complement of the jSign = -1 case handled in
                                ' JacobianDiag, so each such leg end contributes to at most one of
                                ' the two places.
                                If Math.Abs(SolverLeg.RLegChoke) > 0 Then
                                    DF(eqNum, eqNum2) = DF(eqNum, eqNum2) + 1.0 / SolverLeg.RLegChoke
                                End If
                            End If
                        End If
                    End If

                Else
                    'Dependent leg group or constant flow group
                    Pressure = 0.0
                End If
            Next
        Next eqNum

    End Sub

    ''' <summary>
    ''' Returns -1 or 0 depending on the junction's type and state; any path that does not set -1
    ''' keeps 0, including types not listed. Both parameters are passed ByRef but are only read.
    ''' </summary>
    Private Function JctAtLegEndPoint(ByRef jct As Integer, ByRef IncludeClosed As Boolean) As Integer
        Dim Result As Integer = 0
        Dim PipeIndex, OpenPipeCount, N As Integer

        With JctObj(jct)
            Select Case .JctType
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_TANK
                    ' A tank with exactly two pipes and no reference pressure gives 0; any other
                    ' pipe count, or a reference-pressure tank, gives -1.
                    If .NumberOfPipes = 2 And Not .JTank.IsReferencePressure Then
                        Result = 0
                    Else
                        Result = -1
                    End If
                ' These types always give -1, whatever their pipe count or state.
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_PIPE_EXIT_1, modCompileInputs.funcPipeObjIdxEnum.JCT_ASSIGNED_PRESSURE, modCompileInputs.funcPipeObjIdxEnum.JCT_DEAD_END, modCompileInputs.funcPipeObjIdxEnum.JCT_ASSIGNED_FLOW, modCompileInputs.funcPipeObjIdxEnum.JCT_ASSIGNED_MASS_FLOW, modCompileInputs.funcPipeObjIdxEnum.JCT_JET_PUMP
                    Result = -1
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_SPRAY
                    ' A spray gives 0 only when it has at most two pipes, its
                    ' SpecialConditionSolver is nonzero, and it is not at SpecialCondition 7 with
                    ' a FlowState other than 1.
                    If .NumberOfPipes > 2 Then
                        Result = -1
                    ElseIf .SpecialConditionSolver = 0 Then
                        Result = -1
                    ElseIf .SpecialCondition = 7 And Not .JSpray.FlowState = 1 Then
                        Result = -1
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_TEE, modCompileInputs.funcPipeObjIdxEnum.JCT_WYE
                    ' With IncludeClosed set, a tee or wye always gives -1. Without it, only pipes
                    ' whose PipeClosedBy is empty are counted, and -1 needs more than two of them;
                    ' for example, a three-pipe tee with one closed pipe counts 2 and gives 0.
                    If Not IncludeClosed Then
                        OpenPipeCount = 0
                        For N = 1 To .NumberOfPipes
                            PipeIndex = Junction_Mod.GetNthPipeIndex(jct, N, False)
                            If PipeIndex > 0 Then
                                If PipeObj(PipeIndex).PipeClosedBy = "" Then
                                    OpenPipeCount += 1
                                End If
                            End If
                        Next
                        If OpenPipeCount > 2 Then
                            Result = -1
                        End If
                    Else
                        Result = -1
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_BRANCH_FLOW_OR_LEAK
                    ' A branch with boundary flow always gives -1. Otherwise, -1 needs more than
                    ' two open pipes (without IncludeClosed) or more than two pipes in total (with
                    ' it). Here pipes are read from .PipeIndex(N), not from GetNthPipeIndex as in
                    ' the tee case.
                    If .JBranch.IsThereBoundaryFlow Then
                        Result = -1
                    ElseIf Not IncludeClosed Then
                        OpenPipeCount = 0
                        For N = 1 To .NumberOfPipes
                            PipeIndex = .PipeIndex(N)
                            If PipeIndex > 0 Then
                                If PipeObj(PipeIndex).PipeClosedBy = "" Then
                                    OpenPipeCount += 1
                                End If
                            End If
                        Next
                        If OpenPipeCount > 2 Then
                            Result = -1
                        End If
                    ElseIf .NumberOfPipes > 2 Then
                        Result = -1
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_VALVE, modCompileInputs.funcPipeObjIdxEnum.JCT_GENERAL_COMPONENT
                    If Is_Exit_Type(jct) Then
                        Result = -1
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_VOLUME_BALANCE
                    Result = -1
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_RELIEF_VALVE
                    ' A type-1 relief valve gives -1 when closed, a type-2 valve always gives -1,
                    ' and a type-3 valve gives -1 when open; other valve types keep 0.
                    Select Case .JReliefValve.ValveType
                        Case 1
                            If .GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusClosed Then
                                Result = -1
                            End If
                        Case 2
                            Result = -1
                        Case 3
                            If .GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusOpen Then
                                Result = -1
                            End If
                    End Select
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_PUMP
                    ' A pump gives -1 under discharge-pressure or suction-pressure control, or
                    ' when JctIsFlowPump holds; any other pump gives 0.
                    If JctIsControlDischargePressurePump(jct) Then
                        Result = -1
                    ElseIf JctIsControlSuctionPressurePump(jct) Then
                        Result = -1
                    ElseIf JctIsFlowPump(jct) Then
                        Result = -1
                    End If
                Case Else
                    ' Remaining types, control valves among them, give -1 when JctIsPRV, JctIsPSV
                    ' or JctIsFCV holds. A control valve of ValveType 3 with no active override
                    ' matches none of these and gives 0.
                    If JctIsPRV(jct) Then
                        Result = -1
                    ElseIf JctIsPSV(jct) Then
                        Result = -1
                    ElseIf JctIsFCV(jct) Then
                        Result = -1
                    End If
            End Select
        End With
        Return Result
    End Function

    ''' <summary>
    ''' Returns True when the junction, in its current state, can set the pressure of leg LegIndex;
    ''' every case that does not return True falls through to False, including types not listed.
    ''' </summary>
    Friend Function JctCanSetLegPressure(ByVal LegIndex As Integer, ByVal JctIndex As Integer) As Boolean
        With JctObj(JctIndex)
            Select Case .JctType
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_TANK
                    ' Tanks, assigned pressures, sprays, exit valves and relief valves ignore
                    ' LegIndex; only control valves and pumps check which leg is being asked
                    ' about.
                    If .JTank.IsReferencePressure Then
                        Return True
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_ASSIGNED_PRESSURE
                    Return True
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_SPRAY
                    ' An open spray qualifies only while its ModelStatus is 0.
                    If SprayJctIsOpen(JctIndex, False) And .ModelStatus = 0 Then
                        Return True
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_VALVE, modCompileInputs.funcPipeObjIdxEnum.JCT_GENERAL_COMPONENT
                    If Is_Exit_Type(JctIndex) And .GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusOpen Then
                        Return True
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_RELIEF_VALVE
                    If Is_Exit_Type(JctIndex) And .GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusOpen Then
                        Return True
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_CONTROL_VALVE
                    ' A LegIndex of zero or less never matches a control valve.
                    If LegIndex > 0 Then
                        ' For a PRV, the leg must be the one containing the valve's second pipe,
                        ' the valve's ModelStatus must be 0, and the leg must not be closed. For a
                        ' PSV, the same tests apply to the leg of the first pipe.
                        If JctIsPRV(JctIndex) And .GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusOpen Then
                            ' pressure reducing valve sets the pressure of its downstream leg
                            If LegIndex = PipeObj(.PipeIndex(2)).PipeInWhichLeg And .ModelStatus = 0 And Not SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                                Return True
                            End If
                        ElseIf JctIsPSV(JctIndex) And .GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusOpen Then
                            ' pressure sustaining valve sets the pressure of its upstream leg
                            If LegIndex = PipeObj(.PipeIndex(1)).PipeInWhichLeg And .ModelStatus = 0 And Not SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                                Return True
                            End If
                        End If
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_PUMP
                    ' A pump qualifies only when PumpCtrlState is 5 or more. The leg must hold the
                    ' second pipe under discharge-pressure control or the first pipe under
                    ' suction-pressure control, and any other control mode returns False.
                    If Not Pump_Mod.PumpCtrlState(JctIndex) < 5 Then
                        If LegIndex = PipeObj(.PipeIndex(2)).PipeInWhichLeg Or LegIndex = PipeObj(.PipeIndex(1)).PipeInWhichLeg Then
                            If JctIsControlDischargePressurePump(JctIndex) Then
                                If LegIndex = PipeObj(.PipeIndex(2)).PipeInWhichLeg Then
                                    Return True
                                End If
                            ElseIf JctIsControlSuctionPressurePump(JctIndex) Then
                                If LegIndex = PipeObj(.PipeIndex(1)).PipeInWhichLeg Then
                                    Return True
                                End If
                            End If
                        End If
                    End If
            End Select
        End With
        Return False
    End Function

    ''' <summary>
    ''' True for a dead-end junction, a closed type-2 relief valve, or a tank with a single pipe and
    ''' no reference pressure, and False for everything else. In contrast, JctAtLegEndPoint gives -1
    ''' for a type-2 relief valve in any state.
    ''' </summary>
    Private Function IsDeadEndType(ByRef JctIndex As Integer) As Boolean
        Dim Result As Boolean = False
        With JctObj(JctIndex)
            Select Case .JctType
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_DEAD_END
                    Result = True
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_RELIEF_VALVE
                    If .JReliefValve.ValveType = 2 Then
                        If .GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusClosed Then
                            Result = True
                        End If
                    End If
                Case modCompileInputs.funcPipeObjIdxEnum.JCT_TANK
                    If .NumberOfPipes = 1 And Not .JTank.IsReferencePressure Then
                        Result = True
                    End If
            End Select
        End With
        Return Result
    End Function

    ''' <summary>
    ''' Returns the junction's dynamic pressure, stagnation pressure minus static pressure, as a
    ''' Single. EndPoint is ByRef and is overwritten with FindPipeEndpoint's result whenever a pipe
    ''' is read, so the caller's variable can change.
    ''' </summary>
    Public Function JctDynPress(ByRef JctIndex As Integer, ByRef EndPoint As Integer, Optional ByRef JctPressure As Single = -1.0F) As Single
        Dim PipeNum As Integer
        Dim PipeIndex As Integer
        Dim Flow As Single
        Dim MachNumber As Single = 0
        Dim Gamma As Single = 0
        Dim PressureStag As Double = 0
        Dim TemperatureStag As Double = 0
        Dim TemperatureStatic As Double = 0

        ' A tank returns 0 unless its first pipe is choked (CHOKED_REGULAR), flow goes into the
        ' tank and EndPoint is 1. In that case it goes on to the pipe lookup below, not to the
        ' averaging branch used for junctions with more than two pipes.
        If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_TANK Then
            PipeNum = JctObj(JctIndex).PipeIndex(1)
            If Not (PipeObj(PipeNum).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKED_REGULAR And SOLVMOD2.IsFlowIntoJct(JctIndex, PipeNum) And EndPoint = 1) Then
                Return 0
            End If
        ElseIf JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_VOLUME_BALANCE Then
            Return 0
        ElseIf JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_ASSIGNED_PRESSURE Then
            PipeNum = JctObj(JctIndex).PipeIndex(1)
            ' An assigned-pressure junction returns 0 only when its first pipe is choked (regular
            ' or StaticKChoked), flow goes in and EndPoint is 2; otherwise it goes on to the
            ' lookup below.
            If (PipeObj(PipeNum).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKED_REGULAR Or JctObj(JctIndex).JPresKnown.StaticKChoked) And SOLVMOD2.IsFlowIntoJct(JctIndex, PipeNum) And EndPoint = 2 Then
                Return 0
            End If
        ElseIf JctObj(JctIndex).NumberOfPipes > 2 Then
            ' A junction with more than two pipes that is not a tank, volume balance or assigned
            ' pressure takes the value from AverageJunctionDynamicPressure, which is passed the
            ' JctPressure override.
            Return SOLVMOD2.AverageJunctionDynamicPressure(JctIndex, JctPressure)
        End If

        Flow = 0
        ' A single-pipe junction reads that pipe's outputs at whichever end touches the junction,
        ' so the EndPoint value passed in plays no part in the selection.
        If JctObj(JctIndex).NumberOfPipes = 1 Then
            PipeIndex = JctObj(JctIndex).PipeIndex(1)
            EndPoint = FindPipeEndpoint(PipeIndex, JctIndex)
            With PipeObj(PipeIndex)
                MachNumber = CSng(.OutputMachNumber(EndPoint))
                Gamma = CSng(.OutputGamma(EndPoint))
                Flow = CSng(Math.Abs(.OutputFlowPipe))
                PressureStag = .OutputPressureStag(EndPoint)
                TemperatureStag = .OutputTemperatureStag(EndPoint)
                TemperatureStatic = .OutputTemperatureStatic(EndPoint)
            End With
        Else
            ' With more pipes, EndPoint 1 picks the first pipe with a positive signed index and
            ' EndPoint 2 the first with a negative one. The loop exits right after a match, so the
            ' overwritten EndPoint is not tested again. Any other EndPoint, or no matching pipe,
            ' leaves Flow at 0 and the result at 0.
            For PipeNum = 1 To JctObj(JctIndex).NumberOfPipes
                PipeIndex = JctObj(JctIndex).PipeIndexSigned(PipeNum)
                If EndPoint = 1 And PipeIndex > 0 Then
                    EndPoint = FindPipeEndpoint(PipeIndex, JctIndex)
                    With PipeObj(PipeIndex)
                        MachNumber = CSng(.OutputMachNumber(EndPoint))
                        Gamma = CSng(.OutputGamma(EndPoint))
                        Flow = CSng(Math.Abs(.OutputFlowPipe))
                        PressureStag = .OutputPressureStag(EndPoint)
                        TemperatureStag = .OutputTemperatureStag(EndPoint)
                        TemperatureStatic = .OutputTemperatureStatic(EndPoint)
                    End With
                    Exit For
                End If
                If EndPoint = 2 And PipeIndex < 0 Then
                    PipeIndex = Math.Abs(PipeIndex)
                    EndPoint = FindPipeEndpoint(PipeIndex, JctIndex)
                    With PipeObj(PipeIndex)
                        MachNumber = CSng(.OutputMachNumber(EndPoint))
                        Gamma = CSng(.OutputGamma(EndPoint))
                        Flow = CSng(Math.Abs(.OutputFlowPipe))
                        PressureStag = .OutputPressureStag(EndPoint)
                        TemperatureStag = .OutputTemperatureStag(EndPoint)
                        TemperatureStatic = .OutputTemperatureStatic(EndPoint)
                    End With
                    Exit For
                End If
            Next
        End If

        ' Zero flow returns 0. A positive JctPressure replaces the pipe's stagnation pressure,
        ' while the default -1 keeps it; for example, a stagnation pressure of 200 with a PStatic
        ' of 180 returns 20. The gas constant is always read at pipe end 1, whichever end supplied
        ' the other values.
        If Not Flow = 0 Then
            If JctPressure > 0 Then
                PressureStag = JctPressure
            End If
            Return CSng(PressureStag - SOLVMOD2.PStatic(PipeIndex, PressureStag, MachNumber, Gamma, PipeObj(PipeIndex).OutputRg(1), TemperatureStag, TemperatureStatic, -1.0F))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' True only for a branch-flow junction whose legs all flow the same way relative to it, either
    ''' all in or all out; a JctIndex of 0 and all other types return False.
    ''' </summary>
    Private Function JctIsBranchFlow(ByRef JctIndex As Integer) As Boolean
        Dim Result As Boolean = False
        Dim LegIndex As Integer
        Dim Direction As Integer
        Dim N As Integer

        If JctIndex <> 0 Then
            If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_BRANCH_FLOW_OR_LEAK Then
                Direction = 0
                ' Direction is +1 when the first leg flows into the junction and -1 when it flows
                ' out. The code treats a positive FlowLeg as running from the leg's first junction
                ' to its last, and counts zero flow as positive.
                LegIndex = JctObj(JctIndex).LegsAtJct(1)
                With SolverLegObj(LegIndex)
                    If .FirstJctIndex = JctIndex And .FlowLeg >= 0 Then
                        Direction = -1
                    ElseIf .FirstJctIndex = JctIndex And .FlowLeg < 0 Then
                        Direction = 1
                    ElseIf .LastJctIndex = JctIndex And .FlowLeg >= 0 Then
                        Direction = 1
                    ElseIf .LastJctIndex = JctIndex And .FlowLeg < 0 Then
                        Direction = -1
                    End If
                End With
                ' the junction is a branch flow only if all other legs flow in the same direction relative to the junction
                For N = 2 To JctObj(JctIndex).NumLegsAtJct
                    ' Any leg flowing opposite to Direction sets it to 0 and ends the loop; for
                    ' example, two legs in and one out gives False. A first leg that touches the
                    ' junction at neither end leaves Direction at 0, which also gives False.
                    LegIndex = JctObj(JctIndex).LegsAtJct(N)
                    With SolverLegObj(LegIndex)
                        If .FirstJctIndex = JctIndex And .FlowLeg >= 0 Then
                            If Direction = 1 Then Direction = 0
                        ElseIf .FirstJctIndex = JctIndex And .FlowLeg < 0 Then
                            If Direction = -1 Then Direction = 0
                        ElseIf .LastJctIndex = JctIndex And .FlowLeg >= 0 Then
                            If Direction = -1 Then Direction = 0
                        ElseIf .LastJctIndex = JctIndex And .FlowLeg < 0 Then
                            If Direction = 1 Then Direction = 0
                        End If
                        If Direction = 0 Then
                            Exit For
                        End If
                    End With
                Next
                If Direction <> 0 Then
                    Result = True
                End If
            End If
        End If
        Return Result
    End Function

    ''' <summary>
    ''' A control valve in the inadequate state is never an FCV. With an active override, only the
    ''' HighFlow override function counts and ValveType is ignored; without an override, ValveType 2
    ''' counts. For example, ValveType 0 under an active HighFlow override is an FCV and not a PRV.
    ''' </summary>
    Friend Function JctIsFCV(ByVal JctIndex As Integer) As Boolean
        If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_CONTROL_VALVE And Not JctObj(JctIndex).GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusInadequate Then
            With JctObj(JctIndex).JControlValve
                If .OverrideState = GlobalDeclarations.cvoverrideStateEnum.cvoverrideStateOverrideActive Then
                    Select Case .OverrideFunction
                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighFlow
                            Return True
                    End Select
                Else
                    If .ValveType = 2 Then
                        Return True
                    End If
                End If
            End With
        End If
        Return False
    End Function

    Friend Function JctIsFlowPump(ByVal JctIndex As Integer) As Boolean
        Dim Result As Boolean = False
        ' Requires SpecialConditionSolver 0; fixed-flow and control-flow pumps both count.
        If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_PUMP And JctObj(JctIndex).SpecialConditionSolver = 0 Then
            With JctObj(JctIndex).JPump
                If .IsFixedFlowPump Then
                    Result = True
                ElseIf .IsControlFlowPump Then
                    Result = True
                End If
            End With
        End If
        Return Result
    End Function

    Private Function JctIsControlOrFlowPump(ByVal JctIndex As Integer, Optional ByVal CheckPressureOnly As Boolean = False) As Boolean
        If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_PUMP Then
            With JctObj(JctIndex).JPump
                ' CheckPressureOnly drops the two flow modes, so only discharge-pressure or
                ' suction-pressure control counts. Unlike JctIsFlowPump, this function does not
                ' check SpecialConditionSolver.
                If .IsFixedFlowPump And Not CheckPressureOnly Then
                    Return True
                End If
                If .IsControlFlowPump And Not CheckPressureOnly Then
                    Return True
                End If
                If .IsControlDischargePressurePump Then
                    Return True
                End If
                If .IsControlSuctionPressurePump Then
                    Return True
                End If
            End With
        End If
        Return False
    End Function

    ''' <summary>
    ''' ValveType 3 alone decides the result, with no check of junction state or override, unlike
    ''' the PRV, PSV and FCV tests.
    ''' </summary>
    Friend Function JctIsPDCV(ByVal JctIndex As Integer) As Boolean
        If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_CONTROL_VALVE Then
            If JctObj(JctIndex).JControlValve.ValveType = 3 Then
                Return True
            End If
        End If
        Return False
    End Function

    Friend Function JctIsPRV(ByVal JctIndex As Integer) As Boolean
        ' Has the same structure as JctIsFCV, keyed on the HighOutletPressure override or
        ' ValveType 0.
        If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_CONTROL_VALVE And Not JctObj(JctIndex).GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusInadequate Then
            With JctObj(JctIndex).JControlValve
                If .OverrideState = GlobalDeclarations.cvoverrideStateEnum.cvoverrideStateOverrideActive Then
                    Select Case .OverrideFunction
                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure
                            Return True
                    End Select
                Else
                    If .ValveType = 0 Then
                        Return True
                    End If
                End If
            End With
        End If
        Return False
    End Function

    Friend Function JctIsPSV(ByVal JctIndex As Integer) As Boolean
        ' Has the same structure again, keyed on the LowInletPressure override or ValveType 1.
        ' Under an active override, a ValveType 1 valve with HighOutletPressure is therefore a
        ' PRV, not a PSV.
        If JctObj(JctIndex).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_CONTROL_VALVE And Not JctObj(JctIndex).GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusInadequate Then
            With JctObj(JctIndex).JControlValve
                If .OverrideState = GlobalDeclarations.cvoverrideStateEnum.cvoverrideStateOverrideActive Then
                    Select Case .OverrideFunction
                        Case GlobalDeclarations.cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure
                            Return True
                    End Select
                Else
                    If .ValveType = 1 Then
                        Return True
                    End If
                End If
            End With
        End If
        Return False
    End Function

    Private Function JetPumpDP(ByRef jct As Integer) As Single
        Return 0
    End Function

    ''' <summary>
    ''' Marks each leg whose flow follows from a flow balance at one of its ends as Summed or
    ''' DependentIndirect, giving it the balancing flow. It then reinitializes leg flows, copies
    ''' them to pipes and calls SetNEQNS.
    ''' </summary>
    Private Sub MapKnownFlows(Optional ByVal CalledDuringTankUpdate As Boolean = False)
        Dim jct, PipeInJctIndex, j, k, FirstKnownFlowFound, SecondKnownFlowFound As Integer
        Dim PipeIndex As Integer
        Dim Bsign As Integer
        Dim KnownFlow As Double
        Dim KnownFlowUser As Double
        Dim MeasuredObjInJct As Boolean
        Dim JctData As JunctionCommon
        Dim CountAttempts As Integer = -1


        ' pass through solver legs and set known and constant flows

        Do While CountAttempts <> 0
            ' CountAttempts starts at -1 so that the loop is entered, is cleared at the start of
            ' each pass, and is set back to -1 whenever a leg is reclassified. Passes therefore
            ' repeat until one pass changes nothing, so a leg settled late can let an earlier leg
            ' settle on the next pass.
            CountAttempts = 0
            For j = 1 To NumSolverLegObjs
                ' FlowGroup is reset to variable on every leg in every pass, before any test.
                SolverLegObj(j).FlowGroup = SolverLegObject.leggroupEnum.leggroupVariable
                'attempt to see if the flows in legs can be deduced from other known flows in adjacent legs
                If SolverLegObj(j).LegType < SolverLegObject.legtypeEnum.legtypeTopping Then
                    ' Only legs with a LegType below Topping are tried. Each end is tried in turn,
                    ' and the first end that yields a classification ends the search for this leg.
                    For k = 1 To 2
                        'for both first and last junctions
                        jct = SolverLegObj(j).JctIndexAtEndPoint(k)
                        JctData = JctObj(jct)
                        MeasuredObjInJct = True
                        ' These junction types are not used as balance points: open sprays,
                        ' multi-pipe tanks without a fixed system-curve flow, multi-pipe assigned
                        ' pressures and reference-pressure exits, pressure-controlled pumps, jet
                        ' pumps with SpecialConditionSolver 0, exit-type or balanced type-1 relief
                        ' valves with ValveState 0, and volume balances.
                        If JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_SPRAY AndAlso SprayJctIsOpen(jct, True) Then
                            MeasuredObjInJct = False
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_ASSIGNED_MASS_FLOW Then
                            ' An assigned-mass-flow or assigned-flow junction ends the k loop
                            ' outright, so when it is at end 1 the leg's other end is not examined
                            ' either.
                            Exit For
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_TANK And JctData.NumberOfPipes > 1 And Not JctData.SystemCurveIsFixedFlow Then
                            MeasuredObjInJct = False
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_ASSIGNED_PRESSURE And JctData.NumberOfPipes > 1 Then
                            MeasuredObjInJct = False
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_PIPE_EXIT_0 And JctData.IsReferencePressure() And JctObj(jct).NumberOfPipes > 1 Then
                            ' if ref press then flow through the junction is determined by multiple legs in the junction
                            MeasuredObjInJct = False
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_PIPE_EXIT_2 And JctData.IsReferencePressure() And JctObj(jct).NumberOfPipes > 1 Then
                            ' if ref press then flow through the junction is determined by multiple legs in the junction
                            MeasuredObjInJct = False
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_PIPE_EXIT_1 And JctData.IsReferencePressure() And JctObj(jct).NumberOfPipes > 1 Then
                            ' if ref press then flow through the junction is determined by multiple legs in the junction
                            MeasuredObjInJct = False
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_ASSIGNED_FLOW Then
                            Exit For
                        ElseIf JctIsControlDischargePressurePump(jct) Or JctIsControlSuctionPressurePump(jct) Then
                            'if user defined pump pressure control, then don't consider these legs known
                            MeasuredObjInJct = False
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_JET_PUMP And JctData.SpecialConditionSolver = 0 Then
                            MeasuredObjInJct = False
                        ElseIf (JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_RELIEF_VALVE And Is_Exit_Type(jct)) _
                        Or (JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_RELIEF_VALVE AndAlso JctData.JReliefValve.ValveType = 1 AndAlso JctObj(jct).JReliefValve.Balanced AndAlso JctData.JReliefValve.ValveState = 0) Then
                            MeasuredObjInJct = False
                        ElseIf JctData.JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_VOLUME_BALANCE Then
                            MeasuredObjInJct = False
                        End If
                        If MeasuredObjInJct Then
                            FirstKnownFlowFound = 0
                            SecondKnownFlowFound = 0

                            ' A branch junction with a nonzero FlowJct starts the sum with its
                            ' boundary flow, in both flow units.
                            If JctObj(jct).JctType = modCompileInputs.funcPipeObjIdxEnum.JCT_BRANCH_FLOW_OR_LEAK And Not CDbl(JctObj(jct).FlowJct) = 0 Then
                                KnownFlow = JctObj(jct).FlowJct
                                KnownFlowUser = KnownFlow
                            Else
                                KnownFlow = 0.0
                                KnownFlowUser = 0.0
                            End If
                            ' Bsign stays 1 unless leg j itself is found among the junction's
                            ' legs, in which case it takes the sign of j's signed entry.
                            Bsign = 1
                            For PipeInJctIndex = 1 To JctObj(jct).NumLegsAtJct()
                                'pass through the junction leg pipes and look for SolverLegObjs

                                'important, determine if this solverleg is pointing inward or outward from the indexed
                                'junction
                                PipeIndex = JctObj(jct).LegsAtJct(PipeInJctIndex)
                                If j = PipeIndex Then
                                    'the solverleg containing this flow is secondarily determined
                                    Bsign = Math.Sign(JctObj(jct).LegsAtJctSigned(PipeInJctIndex))
                                ElseIf SolverLegObj(PipeIndex).LegType >= SolverLegObject.legtypeEnum.legtypeTopping And Not SolverLegObj(PipeIndex).LegType = SolverLegObject.legtypeEnum.legtypeTopping Then
                                    ' A neighbour with a LegType above Topping counts as a
                                    ' first-kind known flow and adds its flow times its signed
                                    ' orientation at the junction.
                                    FirstKnownFlowFound += 1
                                    KnownFlow += SolverLegObj(PipeIndex).FlowLeg * Math.Sign(JctObj(jct).LegsAtJctSigned(PipeInJctIndex))
                                    KnownFlowUser += SolverLegObj(PipeIndex).FlowLegUserUnits * CommonNumbers.Sign(JctObj(jct).LegsAtJctSigned(PipeInJctIndex), True)
                                    ' Below: a balanced neighbour, not a variable one (its flow is unknown), as in SolveMod.WallTempAndClosedLegs.vb's twin test (>= 2).
                                ElseIf SolverLegObj(PipeIndex).LegType >= SolverLegObject.legtypeEnum.legtypeDependentIndirect And Not SolverLegObj(PipeIndex).LegType = SolverLegObject.legtypeEnum.legtypeTopping And (Not JctIsPRV(jct) And Not JctIsPSV(jct) And Pump_Mod.PumpCtrlState(jct) <= 4) Then
                                    ' A neighbour not caught by the first test, at
                                    ' DependentIndirect or above and not Topping, counts as
                                    ' second-kind, provided the junction is not a PRV or PSV and
                                    ' PumpCtrlState is 4 or less.
                                    SecondKnownFlowFound += 1
                                    KnownFlow += SolverLegObj(PipeIndex).FlowLeg * Math.Sign(JctObj(jct).LegsAtJctSigned(PipeInJctIndex))
                                    KnownFlowUser += SolverLegObj(PipeIndex).FlowLegUserUnits * CommonNumbers.Sign(JctObj(jct).LegsAtJctSigned(PipeInJctIndex), True)
                                Else
                                    ' Any other neighbour means the balance cannot be closed, so
                                    ' both counts are cleared and nothing is set from this end.
                                    FirstKnownFlowFound = 0
                                    SecondKnownFlowFound = 0
                                    Exit For
                                End If
                            Next PipeInJctIndex

                            ' Summed is used only when every counted neighbour is a known leg. Any
                            ' counted balanced neighbour (DependentIndirect or above) leads instead to
                            ' DependentIndirect, whose flow comes from the neighbours' current values.
                            If FirstKnownFlowFound > 0 And SecondKnownFlowFound = 0 And SolverLegObj(j).LegType < SolverLegObject.legtypeEnum.legtypeTopping Then
                                ' the only other legs at the junction have a known independent flow,...
                                With SolverLegObj(j)
                                    .LegType = SolverLegObject.legtypeEnum.legtypeSummed
                                    ' The leg's flow is -Bsign times the signed sum of the other
                                    ' flows, which makes the junction's signed flows add to zero;
                                    ' for example, Bsign = 1 with neighbour contributions of +3
                                    ' and -1 gives KnownFlow 2 and FlowLeg -2.
                                    .FlowLeg = KnownFlow * -Bsign
                                    .FlowLegUserUnits = KnownFlowUser * -Bsign
                                End With
                                ' Setting CountAttempts to -1 requests another pass, and Exit For
                                ' skips the leg's other end because this leg is now settled.
                                CountAttempts = -1
                                Exit For
                            ElseIf SecondKnownFlowFound > 0 And SolverLegObj(j).LegType < SolverLegObject.legtypeEnum.legtypeDependentIndirect Then
                                With SolverLegObj(j)
                                    .LegType = SolverLegObject.legtypeEnum.legtypeDependentIndirect
                                    .FlowLeg = KnownFlow * -Bsign
                                    .FlowLegUserUnits = KnownFlowUser * -Bsign
                                End With
                                CountAttempts = -1
                                Exit For
                            End If

                        End If
                    Next
                End If
            Next
        Loop

        ' This runs once, after the loop has settled every leg it can, and passes on the same
        ' CalledDuringTankUpdate flag.
        InitializeLegFlows(CalledDuringTankUpdate)

        ' TransferLegFlowToPipe and SetNEQNS run last, so both see the final leg types and flows.
        Call TransferLegFlowToPipe(0)
        SetNEQNS()

    End Sub
End Module
