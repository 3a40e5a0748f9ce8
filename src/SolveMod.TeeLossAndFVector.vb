Partial Module SolveMod

#Region "POST-SOLUTION LOOPS"

#End Region

    ''' <summary>
    ''' Returns the tee or wye loss for PipeIndex at JctIndex. A negative TimeStep uses the current
    ''' solution. Zero or more reads pipe output variable 4 for that step through GetPipeOutputVars.
    ''' </summary>
    Friend Function FindTeeLoss(ByRef JctIndex As Integer, ByRef PipeIndex As Integer, Optional ByRef TimeStep As Integer = -1, Optional ByRef TransientFlow As Boolean = False) As Single
        'Finds the effective loss in a tee-pipe-junction based on differences provided in Crane TP-410 p.B-7
        'This is applying a general joining loss coefficient to the case of a tee junction.

        Dim h, i, j, k, l As Single
        Dim JctExitPipeSign, CurrentPipeIndex, PipeEndpointCode, FlowProfileIndex, LegNum As Integer
        Dim TotalFlow As Single
        Dim Tangle As Single
        ' PipeFlow holds only each leg's direction (-1, 0 or +1) and PipeFlow2 its magnitude. Both
        ' are indexed in the order of JctObj.PipeIndex, not the order the legs are visited.
        Dim PipeFlow(3) As Integer
        Dim PipeFlow2(3) As Double
        Dim Allzero As Boolean
        Dim PipeFlow3() As Double
        Tangle = JctObj(JctIndex).JTeeWye.Angle

        h = 0
        If TimeStep < 0 Then
            k = Math.Abs(PipeObj(PipeIndex).OutputFlowPipe)
        Else
            ReDim PipeFlow3(MaxPipeIndex)
            GetPipeOutputVars(PipeFlow3, 4, "", 0, False, False, TimeStep, True)
            k = Math.Abs(PipeFlow3(PipeIndex))
        End If

        TotalFlow = 0

        For LegNum = 1 To 3

            CurrentPipeIndex = JctObj(JctIndex).PipeIndexSigned(LegNum)

            If TimeStep < 0 And Not TransientFlow Then
                Dim PipeType As Integer
                PipeType = PipeObj(Math.Abs(CurrentPipeIndex)).PipeInWhichLeg
                ' Multiplying by the leg's direction sign refers the signed pipe index to the
                ' solver leg, so the sign product below gives direction at this junction.
                CurrentPipeIndex = CurrentPipeIndex * SolverLegObj(PipeType).GetPipeDirectionSign(CurrentPipeIndex)
                With SolverLegObj(PipeType)

                    TotalFlow = TotalFlow + Math.Abs(.FlowLeg)

                    Select Case Math.Abs(CurrentPipeIndex)

                        Case JctObj(JctIndex).PipeIndex(1)

                            PipeFlow(1) = Math.Sign(CurrentPipeIndex) * Math.Sign(.FlowLeg)
                            PipeFlow2(1) = Math.Abs(.FlowLeg)

                        Case JctObj(JctIndex).PipeIndex(2)

                            PipeFlow(2) = Math.Sign(CurrentPipeIndex) * Math.Sign(.FlowLeg)
                            PipeFlow2(2) = Math.Abs(.FlowLeg)

                        Case JctObj(JctIndex).PipeIndex(3)

                            PipeFlow(3) = Math.Sign(CurrentPipeIndex) * Math.Sign(.FlowLeg)
                            PipeFlow2(3) = Math.Abs(.FlowLeg)
                    End Select
                End With

            Else

                CurrentPipeIndex = Math.Abs(CurrentPipeIndex)
                TotalFlow = TotalFlow + Math.Abs(PipeFlow3(Math.Abs(CurrentPipeIndex)))
                PipeEndpointCode = FindPipeEndpoint(Math.Abs(CurrentPipeIndex), JctIndex)
                Select Case CurrentPipeIndex
                    Case JctObj(JctIndex).PipeIndex(1)

                        ' Endpoint code 1 flips the stored flow sign so direction is taken
                        ' relative to this junction rather than the pipe's own orientation.
                        If PipeEndpointCode = 1 Then
                            PipeFlow(1) = -Math.Sign(PipeFlow3(CurrentPipeIndex))
                        Else
                            PipeFlow(1) = Math.Sign(PipeFlow3(CurrentPipeIndex))
                        End If
                        PipeFlow2(1) = Math.Abs(PipeFlow3(CurrentPipeIndex))
                    Case JctObj(JctIndex).PipeIndex(2)

                        If PipeEndpointCode = 1 Then
                            PipeFlow(2) = -Math.Sign(PipeFlow3(CurrentPipeIndex))
                        Else
                            PipeFlow(2) = Math.Sign(PipeFlow3(CurrentPipeIndex))
                        End If
                        PipeFlow2(2) = Math.Abs(PipeFlow3(CurrentPipeIndex))
                    Case JctObj(JctIndex).PipeIndex(3)

                        If PipeEndpointCode = 1 Then
                            PipeFlow(3) = -Math.Sign(PipeFlow3(CurrentPipeIndex))
                        Else
                            PipeFlow(3) = Math.Sign(PipeFlow3(CurrentPipeIndex))
                        End If
                        PipeFlow2(3) = Math.Abs(PipeFlow3(CurrentPipeIndex))
                End Select
            End If

        Next

        ' Cutoff threshold is h times total leg flow. With h at 0 the loop below zeroes no leg and
        ' k < i never holds.
        i = h * TotalFlow

        'flow cutoff
        For LegNum = 1 To 3
            If Math.Abs(PipeFlow2(LegNum)) < i Then PipeFlow2(LegNum) = 0#
        Next

        Allzero = True

        ' No flow in any leg gives zero loss without calling a loss routine.
        If PipeFlow(1) = 0 And PipeFlow(2) = 0 And PipeFlow(3) = 0 And Allzero Then
            FindTeeLoss = 0

        Else

            ' With one idle leg, the profile comes from that leg's signed index and the directions
            ' of the other two legs.
            If PipeFlow(1) = 0 And Allzero Then
                JctExitPipeSign = JctObj(JctIndex).PipeIndexSigned(1)
                If JctExitPipeSign > 0 Then
                    If (PipeFlow(2) <= 0) And (PipeFlow(3) >= 0) Then
                        FlowProfileIndex = 2
                    Else
                        FlowProfileIndex = 6
                    End If
                Else

                    If PipeFlow(2) <= 0 And PipeFlow(3) >= 0 Then
                        FlowProfileIndex = 5
                    Else
                        FlowProfileIndex = 3
                    End If

                End If

            ElseIf PipeFlow(2) = 0 And Allzero Then
                JctExitPipeSign = JctObj(JctIndex).PipeIndexSigned(2)
                If JctExitPipeSign > 0 Then
                    If (PipeFlow(1) <= 0) And (PipeFlow(3) >= 0) Then
                        FlowProfileIndex = 4
                    Else
                        FlowProfileIndex = 6
                    End If
                Else

                    If PipeFlow(1) <= 0 And PipeFlow(3) >= 0 Then
                        FlowProfileIndex = 5
                    Else
                        FlowProfileIndex = 1
                    End If
                End If
            ElseIf PipeFlow(3) = 0 And Allzero Then
                JctExitPipeSign = JctObj(JctIndex).PipeIndexSigned(3)
                If JctExitPipeSign > 0 Then
                    If (PipeFlow(1) <= 0) And (PipeFlow(2) >= 0) Then
                        FlowProfileIndex = 4
                    Else
                        FlowProfileIndex = 2
                    End If
                Else

                    If PipeFlow(1) <= 0 And PipeFlow(2) >= 0 Then
                        FlowProfileIndex = 3
                    Else
                        FlowProfileIndex = 1
                    End If
                End If
            Else

                ' All three legs flowing: the direction pattern picks profile 1 to 6. All three
                ' positive or all three negative matches none and leaves FlowProfileIndex at 0 for
                ' the loss routine.
                If PipeFlow(1) > 0 And PipeFlow(2) <= 0 And PipeFlow(3) <= 0 Then
                    FlowProfileIndex = 1
                ElseIf PipeFlow(1) >= 0 And PipeFlow(2) < 0 And PipeFlow(3) > 0 Then
                    FlowProfileIndex = 2
                ElseIf PipeFlow(1) <= 0 And PipeFlow(2) > 0 And PipeFlow(3) <= 0 Then
                    FlowProfileIndex = 3
                ElseIf PipeFlow(1) < 0 And PipeFlow(2) >= 0 And PipeFlow(3) > 0 Then
                    FlowProfileIndex = 4
                ElseIf PipeFlow(1) < 0 And PipeFlow(2) < 0 And PipeFlow(3) > 0 Then
                    FlowProfileIndex = 5
                ElseIf PipeFlow(1) > 0 And PipeFlow(2) > 0 And PipeFlow(3) < 0 Then
                    FlowProfileIndex = 6
                End If
            End If

            Select Case JctObj(JctIndex).JTeeWye.TYType
                Case JunctionCommon.jctTYTypes.tytypTeeStraight
                    l = TeeStraightLoss(PipeFlow2, FlowProfileIndex, JctIndex, PipeIndex, Tangle)
                Case JunctionCommon.jctTYTypes.tytypTeeStraightRounded
                    l = TeeStraightLossRounded(PipeFlow2, FlowProfileIndex, JctIndex, PipeIndex, Tangle)
                Case JunctionCommon.jctTYTypes.tytypTeeAreaChange
                    l = TeeAreaChangeLoss(PipeFlow2, FlowProfileIndex, JctIndex, PipeIndex, Tangle)
                Case JunctionCommon.jctTYTypes.tytypWye
                    l = WyeLoss(PipeFlow2, FlowProfileIndex, JctIndex, PipeIndex, Tangle)
            End Select

            ' A negative loss is clamped to 0 when any leg is idle. The loss is also 0 when the
            ' pipe's own flow k is below the cutoff.
            If l < 0 And (PipeFlow(1) = 0 Or PipeFlow(2) = 0 Or PipeFlow(3) = 0) Then
                l = 0
            ElseIf k < i Then
                l = 0
            End If

            FindTeeLoss = l
        End If


    End Function

    Private Function FirstClsBy(ByRef ClosedByTag As String) As String

        Dim Jloc As Integer

        'If there is a string for ClosedByTag then the first "J" or "P" is searched afterwards.

        If String.IsNullOrEmpty(ClosedByTag) Then

            ' Nothing or an empty tag gives an empty string.
            FirstClsBy = ""

            ' the text that occurs before the found "J" or "P" is returned
        Else
            ' Search starts at index 1, so a leading J or P is never the split point. A J anywhere
            ' wins over an earlier P. For example, "P12J4" gives "P12+", "J3P5" gives "J3+", and
            ' "P12" comes back unchanged.
            Jloc = ClosedByTag.IndexOf("J", 1)
            If Jloc = -1 Then Jloc = ClosedByTag.IndexOf("P", 1)
            If Jloc = -1 Then
                FirstClsBy = ClosedByTag
            Else
                FirstClsBy = ClosedByTag.Substring(0, Jloc) + "+"
            End If
        End If

    End Function

    Private Function FlowEnergyIntoJct(ByRef JctIndex As Integer) As Single

        'Finds the energy rate brought into the junction by flow in and out of a junction

        Dim FlowEnergy As Single = 0
        Dim LegIndex As Integer
        Dim PipeIndex As Integer
        Dim Temp As Single

        For LegIndex = 1 To JctObj(JctIndex).NumberOfPipes
            PipeIndex = JctObj(JctIndex).PipeIndex(LegIndex)
            ' A positive signed index adds flow times the pipe's end-2 stagnation enthalpy. A
            ' negative one subtracts flow times the end-1 enthalpy. Legs with signed index 0 add
            ' nothing.
            If JctObj(JctIndex).PipeIndexSigned(LegIndex) > 0 Then
                Temp = PipeObj(PipeIndex).OutputTemperatureStag(2)
                FlowEnergy = FlowEnergy + PipeObj(PipeIndex).OutputFlowPipe * PipeObj(PipeIndex).OutputEnthalpyStag(2)
            ElseIf JctObj(JctIndex).PipeIndexSigned(LegIndex) < 0 Then
                Temp = PipeObj(PipeIndex).OutputTemperatureStag(1)
                FlowEnergy = FlowEnergy - PipeObj(PipeIndex).OutputFlowPipe * PipeObj(PipeIndex).OutputEnthalpyStag(1)
            End If
        Next LegIndex

        FlowEnergyIntoJct = FlowEnergy

    End Function

    Friend Function NetFlowIntoJunction(ByVal JctIndex As Integer, Optional ByVal FlowType As Integer = 1) As Single

        Dim nLeg As Integer

        'summing the flow at the junction for all of the legs. 
        'if the flow goes into a leg and is positive, then the numbers are negative. if it is negative then the numbers become positive.
        'the numbers are in reference to the given junction.

        NetFlowIntoJunction = 0
        With JctObj(JctIndex)
            For nLeg = 1 To .NumLegsAtJct
                ' Positive signed legs subtract FlowLeg and negative ones add it. Legs with signed
                ' index 0 are skipped. For example, legs at +1 and -1 both carrying FlowLeg 3 give
                ' 0.
                If .LegsAtJctSigned(nLeg) > 0 Then
                    NetFlowIntoJunction = NetFlowIntoJunction - SolverLegObj(.LegsAtJct(nLeg)).FlowLeg
                ElseIf .LegsAtJctSigned(nLeg) < 0 Then
                    NetFlowIntoJunction = NetFlowIntoJunction + SolverLegObj(.LegsAtJct(nLeg)).FlowLeg
                End If
            Next nLeg
        End With

    End Function

    Private Function fMiller(ByRef PipeIndex As Integer, ByRef mdot As Double) As Single

    End Function

    Private Function fMITCrude(ByRef PipeIndex As Integer, ByRef mdot As Double) As Single

    End Function

    Private Sub FVector(ByRef FVctr() As Double)

        'Finds the vector F with components Fj from junction junction equations consisting.  These
        'functions are defined as the sum of the flows into each junction with negative values of
        'flow into, and positive values flowing out.  FVector is called from the FindGHAj subroutine,
        'which finds the partials of all of these equations with respect to all of the unknowns.  The
        'partials are p, then at each junction partials of flow and energy equations by stagnation
        'temperature.  Finally, partials of the equations of state with respect to p and T are found.
        'Together these make up the Jacobian.

        Dim JctIndex, JctBIndex As Integer
        Dim EqnIndex, JctLegIndex, PipeIndex As Integer
        Dim PrsSign As Integer
        Dim PressDiffLimit, PressDiffSV As Double

        ' Entries restart at 0 on each call. Index 0 is unused and equation n sits at FVctr(n).
        ReDim FVctr(NEQNS)

        For EqnIndex = 1 To NEQNS
            JctIndex = JctNumOfEqn(EqnIndex)
            FVctr(EqnIndex) = 0
            For JctLegIndex = 1 To JctObj(JctIndex).NumLegsAtJct
                ' PrsSign combines the sign of the leg's orientation at this junction with the
                ' sign of its flow.
                PrsSign = CommonNumbers.Sign(JctObj(JctIndex).LegsAtJctSigned(JctLegIndex), True)
                PipeIndex = JctObj(JctIndex).LegsAtJct(JctLegIndex)
                With SolverLegObj(PipeIndex)
                    PrsSign = PrsSign * CommonNumbers.Sign(.FlowLeg, True)
                    ' Only variable legs get a pressure-driven term. A choked variable leg with
                    ' PrsSign of +1 that is not critical falls through to the fixed FlowLeg below,
                    ' as do all other leg types.
                    If (.LegType = SolverLegObject.legtypeEnum.legtypeVariable) And ((.ChokeStatus <= SolverLegObject.chokeStatEnum.chokedOff) Or (PrsSign = -1) Or (.CriticalPressureStatus = SolverLegObject.critPressEnum.PipeIsCriticalNormal)) Then
                        '---Cases:  The leg is a normal uncontrolled pipe that has a finite pressure drop model.
                        'OR The leg is a pipe that has a variable PCV on it or not ("LegType = LegTypeVariable")
                        '           And EITHER
                        ' -Choke status is not choked (which means the pressure drop model was used)
                        ' -OR Flow is into the junction from the PCV (Flow out of a junction is
                        '   independent of outlet conditions.)
                        ' -OR Flow is out of the unchoked PCV (operating upstream of passive outlet controls)

                        '--FVctr(EqnIndex) is the rhs vector of equation EqnIndex.

                        If .ChokeStatus <= SolverLegObject.chokeStatEnum.chokedOff Or .CriticalPressureStatus = SolverLegObject.critPressEnum.PipeIsCriticalNormal Then
                            If JctObj(JctIndex).LegsAtJctSigned(JctLegIndex) > 0 Then
                                JctBIndex = .FirstJctIndex
                                PressDiffLimit = JctObj(JctBIndex).OutputPressureStag - JctObj(JctIndex).OutputPressureStag + .dPAddLeg()
                            Else
                                JctBIndex = .LastJctIndex
                                PressDiffLimit = JctObj(JctBIndex).OutputPressureStag - JctObj(JctIndex).OutputPressureStag - .dPAddLeg()
                            End If
                            ' Flow implied by the pressure difference across the leg,
                            ' sign(dP)*sqrt(|dP|/RLeg); for example dP = 400 and RLeg = 100 give
                            ' 2. The far junction and the sign on dPAddLeg both follow the leg's
                            ' orientation, so the added pressure acts in the leg's own direction
                            ' either way.
                            FVctr(EqnIndex) = FVctr(EqnIndex) + CommonNumbers.Sign(PressDiffLimit, True) * CommonNumbers.Sqrt(Math.Abs(PressDiffLimit) / .RLeg)
                        Else
                            '---Case that the PCV is controlling.
                            '--treat it as a faucet in an outlet pipe. Flow should be proportional to the opposed stagnation pressure.
                            '   since RLeg is not used, there is no sign convention of concern.
                            FVctr(EqnIndex) = FVctr(EqnIndex) - JctObj(JctIndex).OutputPressureStag / .RLegChoke
                        End If
                    Else
                        ' Known leg flow enters with the sign of the junction's signed leg index.
                        FVctr(EqnIndex) = FVctr(EqnIndex) + CommonNumbers.Sign(JctObj(JctIndex).LegsAtJctSigned(JctLegIndex), True) * .FlowLeg
                    End If
                End With
            Next JctLegIndex

            If JctObj(JctIndex).JctType = JunctionCommon.jcttypeenum.jctSpray Then
                ' Zero RSpray is excluded because it is a divisor in every spray term.
                If SprayJctIsOpen(JctIndex, False) And (JctObj(JctIndex).JSpray.RSpray <> 0) Then
                    PressDiffSV = P_Exit(JctIndex) - JctObj(JctIndex).OutputPressureStag
                    If SprayJctIsOpen(JctIndex) And (JctObj(JctIndex).JSpray.RSpray <> 0) Then
                        'not accounting for the fact that the spray may also be on a control tank limited )
                        If JctObj(JctIndex).JSpray.IsChoked = False Then
                            'the following adds the flow to the outlet side.  In the controls portion, the flow comes 
                            'out of the special component numbers
                            FVctr(EqnIndex) = FVctr(EqnIndex) + CommonNumbers.Sign(PressDiffSV, True) * CommonNumbers.Sqrt(Math.Abs(PressDiffSV / JctObj(JctIndex).JSpray.RSpray))
                        Else
                            ' A choked spray term depends on one pressure only: the junction's
                            ' when P_Exit is below it, and P_Exit otherwise.
                            If PressDiffSV < 0 Then
                                FVctr(EqnIndex) = FVctr(EqnIndex) - JctObj(JctIndex).OutputPressureStag / JctObj(JctIndex).JSpray.RSpray
                            Else
                                FVctr(EqnIndex) = FVctr(EqnIndex) + P_Exit(JctIndex) / JctObj(JctIndex).JSpray.RSpray
                            End If

                        End If
                    End If
                End If
            ElseIf JctObj(JctIndex).JctType = JunctionCommon.jcttypeenum.jctRVent Then
                ' Only SewerMan relief valves add an outlet-flow term. Other relief valves
                ' contribute nothing beyond their leg flows.
                If JctObj(JctIndex).JReliefValve.ValveType = JunctionCommon.RelValveTypes.SewerMan AndAlso ReliefValveJctIsOpen(JctIndex) AndAlso (JctObj(JctIndex).JReliefValve.RSpray <> 0) Then
                    PressDiffSV = P_Exit(JctIndex) - JctObj(JctIndex).OutputPressureStag
                    If JctObj(JctIndex).JReliefValve.IsChoked = False Then
                        'the following adds the flow to the outlet side.  In the controls portion, the flow comes 
                        'out of the special component numbers
                        FVctr(EqnIndex) = FVctr(EqnIndex) + CommonNumbers.Sign(PressDiffSV, True) * CommonNumbers.Sqrt(Math.Abs(PressDiffSV / JctObj(JctIndex).JReliefValve.RSpray))
                    Else
                        If PressDiffSV < 0 Then
                            FVctr(EqnIndex) = FVctr(EqnIndex) - JctObj(JctIndex).OutputPressureStag / JctObj(JctIndex).JReliefValve.RSpray
                        Else
                            FVctr(EqnIndex) = FVctr(EqnIndex) + P_Exit(JctIndex) / JctObj(JctIndex).JReliefValve.RSpray
                        End If

                    End If
                End If
            Else
                ' All other junction types add their fixed FlowJct. Spray and relief-valve
                ' junctions never do.
                FVctr(EqnIndex) = FVctr(EqnIndex) + JctObj(JctIndex).FlowJct
            End If

        Next EqnIndex

    End Sub


    ''' <summary>
    ''' Back-calculates a control-valve loss factor K from the solved pressure drop and inlet flow.
    ''' Density and pressure are taken at end 2 of the inlet pipe, and outlet pressure at end 1 of
    ''' the outlet pipe.
    ''' </summary>
    Private Function GetCtrlVlvKValue(ByRef JctIndex As Integer, Optional ByVal ForceNewtonian As Boolean = False) As Single

        Dim InPipeIndex, OutPipeIndex As Integer
        Dim DeltaP As Double 'This will be the pressure drop across the valve

        ' Any other junction type returns 0 before the area scaling below.
        If JctObj(JctIndex).JctType <> JunctionCommon.jcttypeenum.jctCtrlVlv Then
            GetCtrlVlvKValue = 0
            Exit Function
        End If

        InPipeIndex = 0
        OutPipeIndex = 0

        'get the pipe index in and give a new stagnation pressure
        With JctObj(JctIndex)
            ' Of the first two legs, a positive signed index marks the inlet pipe and a negative
            ' one the outlet. A leg with signed index 0 leaves its slot at 0.
            If .PipeIndexSigned(1) > 0 Then 'then the control valve is pointing into the junction
                InPipeIndex = .PipeIndex(1)
            ElseIf .PipeIndexSigned(1) < 0 Then 'control valve pointing out
                OutPipeIndex = .PipeIndex(1)
            End If
            If .PipeIndexSigned(2) > 0 Then 'then the control valve is pointing into the junction
                InPipeIndex = .PipeIndex(2)
            ElseIf .PipeIndexSigned(2) < 0 Then 'control valve pointing out
                OutPipeIndex = .PipeIndex(2)
            End If
        End With

        ' Zero inlet flow skips the back-calculation, which divides by flow squared, and uses KJct
        ' instead.
        If JctIsPRV(JctIndex) And PipeObj(InPipeIndex).OutputFlowPipe <> 0 Then
            'Find the DP
            DeltaP = PipeObj(InPipeIndex).OutputPressureStag(2) - PipeObj(OutPipeIndex).OutputPressureStag(1)

            'Now use Equation 3.31 from Darby to back out the K-value
            'CV = ( (4.17 * QTot)/(DeltaP/DensUS).^0.5
            'DeltaP = DensCV/2/(4.17*q)^2

            GetCtrlVlvKValue = (DeltaP / PipeObj(InPipeIndex).OutputFlowPipe ^ 2) * (2 * PipeObj(InPipeIndex).Area(diaChangeEnum.diaSolver) ^ 2 * DensityStaticInPipe(InPipeIndex, 2, -1.0E+20) * 32.17404) / 0.0069444438888889

        ElseIf JctIsPSV(JctIndex) And PipeObj(InPipeIndex).OutputFlowPipe <> 0 Then
            'Find the DP
            DeltaP = PipeObj(InPipeIndex).OutputPressureStag(2) - PipeObj(OutPipeIndex).OutputPressureStag(1)
            ' Same K as the PRV branch: 2*dP*rho*A^2/(mdot^2*pCon). Multiplying by 32.17404 and
            ' dividing by 0.0069444438888889 there equals dividing by pCon to within rounding.
            GetCtrlVlvKValue = (2 * DeltaP) * (DensityStaticInPipe(InPipeIndex, 2, -1.0E+20) * PipeObj(InPipeIndex).Area(diaChangeEnum.diaSolver) ^ 2) / PipeObj(InPipeIndex).OutputFlowPipe ^ 2 / pCon

        ElseIf JctIsFCV(JctIndex) And PipeObj(InPipeIndex).OutputFlowPipe <> 0 Then
            'Find the DP
            DeltaP = PipeObj(InPipeIndex).OutputPressureStag(2) - PipeObj(OutPipeIndex).OutputPressureStag(1)
            GetCtrlVlvKValue = (2 * DeltaP) * (DensityStaticInPipe(InPipeIndex, 2, -1.0E+20) * PipeObj(InPipeIndex).Area(diaChangeEnum.diaSolver) ^ 2) / PipeObj(InPipeIndex).OutputFlowPipe ^ 2 / pCon
        Else
            GetCtrlVlvKValue = KJct(JctIndex, OutPipeIndex, PipeObj(OutPipeIndex).OutputFlowPipe, 0.0, -1L, 0.0F)
        End If

        'If the inlet and outlet areas are identical for the PRV, the K-value will be less than it should be
        'correct it by multiplying by the square of the area ratio, inlet to outlet area.
        GetCtrlVlvKValue = GetCtrlVlvKValue * (PipeObj(InPipeIndex).Area(diaChangeEnum.diaSolver) / PipeObj(InPipeIndex).Area(diaChangeEnum.diaSolverReduced)) ^ 2

    End Function

    Friend Function GetDPUnits() As String
        Dim objType As ComponentData.objtypesEnum
        Dim pOrJ As Integer 'pipeorjct number


        ' The first output in use sets the units: junction stagnation pressure, then pipe dP, then
        ' pipe friction dP. Preferred pressure units apply only if none of these is used.
        If IsJctOutputParameterUsed(JunctionCommon.JctOutputParams.Pstag) = -1 Then
            objType = ComponentData.objtypesEnum.objtypeJct
            pOrJ = JunctionCommon.JctOutputParams.Pstag
            GetDPUnits = GetOutputUnitsForType(objType, pOrJ)
        ElseIf IsPipeOutputParameterUsed(Pipe_Cls.PipeOutputParams.dP) = -1 Then
            objType = ComponentData.objtypesEnum.objtypePipe
            pOrJ = Pipe_Cls.PipeOutputParams.dP
            GetDPUnits = GetOutputUnitsForType(objType, pOrJ)
        ElseIf IsPipeOutputParameterUsed(Pipe_Cls.PipeOutputParams.dPFrict) = -1 Then
            objType = ComponentData.objtypesEnum.objtypePipe
            pOrJ = Pipe_Cls.PipeOutputParams.dPFrict
            GetDPUnits = GetOutputUnitsForType(objType, pOrJ)
        Else
            GetDPUnits = ParameterData.PreferredUnits(UnitFamilyEnum.PressureUnitType)
        End If

    End Function

    Private Function GetJctDeltaValue(ByRef DeltaIndex As Integer, ByRef JctTagValue As Integer) As Single

        Dim jctoutputtype As Integer
        Dim JctIndex As Integer
        Dim JctOutVal(MaxJctIndex) As Double
        Dim Units As String
        Dim SPForceOpen As Boolean


        SPForceOpen = False

        ' The tag's magnitude finds the junction, and its sign picks the output mode.
        JctIndex = JctIndexFromTag(Math.Abs(JctTagValue))

        If JctObj(JctIndex).JctType = JunctionCommon.jcttypeenum.jctSpecPt Then
            If JctTagValue > 0 Then
                SPForceOpen = True
            End If
        End If

        'only do full setup if the output type for the difference is not the naturally occuring output type 
        If JctTagValue > 0 And (Not SPForceOpen) Then 'positive index
            ' For a positive tag that is not on a special point, DeltaType passes straight through
            ' as the output type.
            jctoutputtype = ComponentData.JctDeltas(DeltaIndex).DeltaType
        Else
            ' Negative tags, and positive tags on special points, map DeltaType to the matching
            ' difference output. A DeltaType not listed leaves the type at 0.
            Select Case ComponentData.JctDeltas(DeltaIndex).DeltaType
                Case JctDeltasEnum.EnthDiff
                    jctoutputtype = JunctionCommon.JctOutputParams.EtaDiff
                Case JctDeltasEnum.PressureDiff
                    jctoutputtype = JunctionCommon.JctOutputParams.Pdiff
                Case JctDeltasEnum.specvolDIFF
                    jctoutputtype = JunctionCommon.JctOutputParams.svDiff
                Case JctDeltasEnum.TempDiff
                    jctoutputtype = JunctionCommon.JctOutputParams.Tdiff
                Case JctDeltasEnum.sonicveldIFF
                    jctoutputtype = JunctionCommon.JctOutputParams.a_vDiff
                Case JctDeltasEnum.Surf_TensionDiff
                    jctoutputtype = JunctionCommon.JctOutputParams.Sigma_diff
                Case JctDeltasEnum.Alpha
                    jctoutputtype = JunctionCommon.JctOutputParams.VF_Diff


            End Select
        End If

        Units = ComponentData.JctDeltas(DeltaIndex).JctDeltaUnits.Trim()
        Call GetJctOutputVars(JctOutVal, jctoutputtype, Units, JctIndex, True, -1, False, 3, True)
        GetJctDeltaValue = JctOutVal(JctIndex)
        Array.Clear(JctOutVal, 0, JctOutVal.Length)

    End Function


End Module
