' Validates a flow network's configuration before solving and fills in starting values the solver
' uses. ChkConfig walks every solver leg junction by junction to count type-1 relief valves. It
' then traces outward from each topping junction, marking legs as topping legs and adding up pump
' pressure rises, and finally calls ChkHeatFlow. ChkHeatFlow reads the NumToppingJcts value left
' by FindToppingJcts, so it must run after that step. CalcPipeJctEnergy reuses leg 0 as a scratch
' leg, rebuilding it for one pipe at a time, before the thermal link update.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module SolveMod


  ''' <summary>
  ''' When the flag is set, rebuilds leg 0 as a one-pipe leg for each pipe in turn, so pipes with an
  ''' output flow can be back-calculated one at a time; the thermal link update runs in every case.
  ''' </summary>
  Private Sub CalcPipeJctEnergy(ByRef RunningSolver As Boolean, Optional ByVal CalcPipeValsBecauseOfGSC As Boolean = False)
    Dim PLoop As Integer
    Dim bRev As Boolean, Mdot As Double
    Dim p As Integer
    Dim PipeObjP As Pipe_Cls

    If CalcPipeValsBecauseOfGSC Then 'we must calc Q and pres at all jcts at start of iteration
      'find necessary paths needed to get to each junction
      SolverLegObj(0) = New SolverLegObject
      For p = 1 To MaxPipeIndex
        PipeObjP = PipeObj(p)
        ' Clearing first means leg 0 holds only the current pipe and its two end junctions, never
        ' junctions from the previous pipe.
        SolverLegObj(0).ReinitializeLeg()
        SolverLegObj(0).AddJct(PipeObjP.UpstreamJctLabel, PipeObjP.UpstreamJctIndex, 0)
        SolverLegObj(0).AddPipe(PipeObjP.Number, PipeObjP.PipeIndex)
        SolverLegObj(0).AddJct(PipeObjP.DownstreamJctLabel, PipeObjP.DownstreamJctIndex, PipeObjP.PipeIndex)
        CopyLegInfoFrom(PipeObjP.PipeInWhichLeg, 0)
        PipeObjP = Nothing
        With PipeObj(p)
          ' Pipes whose output flow is exactly zero are skipped and get no back-calculation.
          If .OutputFlowPipe <> 0.0# Then
            LegCalcKnownMdot(0, .OutputFlowPipe, Mdot, bRev, -p, 0.99, True, True) '+Backcalc and force calc of issuing jct energy
          End If
        End With
      Next p
    End If

    ' Runs whether or not CalcPipeValsBecauseOfGSC is set.
    Call UpdateThermalLinkHex(0)

  End Sub
  Friend Function CalcPumpIdealPower(ByRef JctIndex As Integer, ByRef RunningSolver As Boolean) As Single
    Return 0
  End Function
  ''' <summary>
  ''' Returns False if any leg has more than one type-1 relief valve or if ChkHeatFlow fails; it
  ''' also records, for each topping junction, the junction where its chain of legs ends and the
  ''' pressure there.
  ''' </summary>
  Private Function ChkConfig(Optional ByRef ShowFormIterateMessages As Boolean = False) As Boolean
    'for each leg, note if more than one internal relief valve exists. If so, warn.

    Dim OK As Boolean = True
    Dim L, P, j, k, i As Integer
    ' ReliefJctIdxA uses slots 1 to NumReliefValves, and slot 0 is unused; NumReliefValves is the
    ' largest count found in any one leg so far.
    Dim ReliefJctIdxA(), NumReliefValves As Integer
    Dim NumReliefValvesInThisLeg As Integer
    Dim ErrString As String
    Dim OverflowMessageIndex As Integer = 0
    Dim DP As Double
    Dim JK As Integer

    NumReliefValves = 0
    For L = 1 To NumSolverLegObjs 'note leg 0 has no flow, so skip it
      NumReliefValvesInThisLeg = 0
      ' The walk starts at the leg's first junction, and each pipe's far end gives the next
      ' junction, so a leg of n pipes visits n+1 junctions.
      j = SolverLegObj(L).FirstJctIndex
      With JctObj(j)
        If .JctType = CDI.eJctType.Relief Then
          If .JReliefValve.ValveType = 1 Then
            NumReliefValvesInThisLeg += 1
            If NumReliefValvesInThisLeg > NumReliefValves Then
              NumReliefValves = NumReliefValvesInThisLeg
              ' The array only grows: legs holding 1, 3 and then 2 valves resize it to 1 and then
              ' 3, and Preserve keeps the labels already stored.
              ReDim Preserve ReliefJctIdxA(0 To NumReliefValves)
            End If
            ReliefJctIdxA(NumReliefValvesInThisLeg) = .Number
          End If
        End If
        For k = 1 To SolverLegObj(L).NumPipes
          P = SolverLegObj(L).PipeIndex(k)
          j = PipeObj(P).GetOtherJctIndex(j)
          With JctObj(j)
            If .JctType = CDI.eJctType.Relief Then
              If .JReliefValve.ValveType = 1 Then
                NumReliefValvesInThisLeg += 1
                If NumReliefValvesInThisLeg > NumReliefValves Then
                  NumReliefValves = NumReliefValvesInThisLeg
                  ReDim Preserve ReliefJctIdxA(0 To NumReliefValves)
                End If
                ReliefJctIdxA(NumReliefValvesInThisLeg) = .Number
              End If
            End If
          End With
        Next k
      End With
      ' With two valves, labelled 5 and 9, the message ends in "J5, J9".
      If NumReliefValvesInThisLeg > 1 Then
        OK = False
        OverflowMessageIndex = -1
        ErrString = "You cannot have more than one internal relief valve in a flow path." & vbCrLf
        ErrString &= "The following junctions are in the same flow path." & vbCrLf
        For k = 1 To NumReliefValvesInThisLeg
          If k > 1 Then ErrString &= ", "
          ' A line break goes after the comma that comes before every tenth label.
          If k Mod 10 = 0 Then ErrString &= vbCrLf
          ErrString &= "J" & ToSTR(ReliefJctIdxA(k))
        Next k
        ' The loop keeps going after a failure, so every offending leg gets its own message.
        Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
      End If
    Next L

    NumToppingJcts = 0
    FindToppingJcts()
    Dim TankPres As Double, JctThru As Integer
    ' TankPres is declared outside this loop, so a topping junction that is neither a tank nor a
    ' known-pressure junction starts from the previous junction's pressure.
    For k = 1 To NumToppingJcts
      j = ToppingJctIndex(k) : p = JctObj(j).PipeIndex(1)
      If JctObj(j).JctType = CDI.eJctType.Tank Then
        With JctObj(j).JTank
          TankPres = ConvertPressure(.SurfacePressure, .SurfacePressureUnits, "", -1)
        End With
      ElseIf JctObj(j).JctType = CDI.eJctType.PressureKnown Then
        With JctObj(j).JPresKnown
          TankPres = ConvertPressure(.Pressure, .PressureUnits, "", -1)
        End With
      End If

      ' The trace starts on the first leg at the topping junction; JctThru is always the far end
      ' of the current leg.
      L = JctObj(j).LegsAtJct(1)
      JctThru = SolverLegObj(L).GetOtherJctIndex(j)
      Do
        SolverLegObj(L).LegType = SolverLegObject.legtypeEnum.legtypeTopping
        p = SolverLegObj(L).PipeIndex(1)
        If SolverLegObj(L).IsAPumpInLeg Then
          With SolverLegObj(L)
            For P = 1 To .NumJcts - 1 'exclude last jct
              If JctObj(.JctIndex(P)).JctType = CDI.eJctType.Pump Then
                If JctIsFlowPump(.JctIndex(P)) = False Then
                  DP = CompressorDP(.JctIndex(P), 0, False, -1, False, False, -1)
                  TankPres += DP
                End If
              End If
            Next P
          End With
        End If
        JK = 0
        ' Counts the legs at the far junction that are not closed; more than two means the path
        ' branches there, and the trace stops.
        For i = 1 To JctObj(JctThru).NumLegsAtJct
          L = JctObj(JctThru).LegsAtJct(i)
          If SolverLegObj(L).LegType <> SolverLegObject.legtypeEnum.legtypeClosed Then JK += 1
        Next i
        If JK > 2 Then Exit Do
        JK = 0
        For i = 1 To JctObj(JctThru).NumLegsAtJct
          L = JctObj(JctThru).LegsAtJct(i)
          ' Only leg types that come before legtypeClosed in the enumeration can carry the trace
          ' onward, and a leg leading back to j is never taken.
          If SolverLegObj(L).LegType < SolverLegObject.legtypeEnum.legtypeClosed Then
            If SolverLegObj(L).FirstJctIndex = JctThru Then
              If SolverLegObj(L).LastJctIndex <> j Then
                j = JctThru
                JctThru = SolverLegObj(L).LastJctIndex
                JK = L
                Exit For
              End If
            ElseIf SolverLegObj(L).LastJctIndex = JctThru Then
              If SolverLegObj(L).FirstJctIndex <> j Then
                j = JctThru
                JctThru = SolverLegObj(L).FirstJctIndex
                JK = L
                Exit For
              End If
            End If
          End If
        Next i
        ' If no leg was found, JK stays 0 and the loop ends at the current JctThru.
        If JK > 0 Then L = JK
      Loop Until JK = 0
      ' For example, a tank at 100 in converted units with one non-flow pump adding 20 gives 120,
      ' which is stored as the stagnation pressure of the end junction.
      SetToppingJctIndex(k) = JctThru
      SetToppingPres(k) = TankPres
      JctObj(JctThru).OutputPressureStag = TankPres
    Next k

    Dim HeatOK As Integer = ChkHeatFlow()
    If Not HeatOK Then OK = False : OverflowMessageIndex = -1

    Return OK
  End Function

  ''' <summary>
  ''' Returns False only when heat is modelled, the boundary balances energy, and applied heat has
  ''' nothing to offset it; in every other case it returns True.
  ''' </summary>
  Private Function ChkHeatFlow() As Boolean
    'make sure that no literal heat rates have been entered for non-convective pipes,
    'and no literal heat rates have been entered for non-convective heat exchangers
    'if closed loops in the model

    Dim T As Integer, I As Integer
    Dim ConvectiveExists As Integer, AppliedQDotExists As Integer
    Dim ConvectiveHexExists As Integer, FixedHeatRateHexExists As Integer
    Dim ErrString As String
    Dim J As Integer

    ' Without heat transfer there is nothing to check.
    If Not IsHeatTransferModeled() Then Return True

    ' With no topping junctions, the check goes on only when there is exactly one tank or
    ' known-pressure junction and that junction balances energy.
    If NumToppingJcts = 0 Then
      If (NumberOfComponentTypes(CDI.eComponentType.Tank) + NumberOfComponentTypes(CDI.eComponentType.PressureKnown)) > 1 Then Return True
      If (NumberOfComponentTypes(CDI.eComponentType.Tank) + NumberOfComponentTypes(CDI.eComponentType.PressureKnown)) > 1 Then Return True
      If NumberOfComponentTypes(CDI.eComponentType.Tank) = 1 Then
        J = JctTank(1).JctIndex
      ElseIf NumberOfComponentTypes(CDI.eComponentType.PressureKnown) = 1 Then
        J = JctPressureKnown(1).JctIndex
      End If
      ' J stays 0 when neither kind of junction exists.
      If J = 0 Then Return True
      If JctObj(J).SpecificJunctionType.BalanceEnergy = False Then Return True
    Else 'topping jcts exist
      ' A single topping boundary that does not balance energy is enough for the check to pass.
      For T = 1 To NumToppingJcts
        J = ToppingJctIndex(T)
        If JctObj(J).JctType = CDI.eJctType.Tank Then
          If JctObj(J).JTank.BalanceEnergy = CDI.eBalanceEnergy.No Then Return True
        ElseIf JctObj(J).JctType = CDI.eJctType.Tank Then
          If JctObj(J).JTank.BalanceEnergy = CDI.eBalanceEnergy.No Then Return True
        ElseIf JctObj(J).JctType = CDI.eJctType.PressureKnown Then
          If JctObj(J).JPresKnown.BalanceEnergy = CDI.eBalanceEnergy.No Then Return True
        End If
      Next T
    End If

    ' The flags use -1 for true, which matches the numeric value of True in Visual Basic.
    ConvectiveExists = FALSE : AppliedQDotExists = FALSE : ConvectiveHexExists = FALSE : FixedHeatRateHexExists = FALSE
    For I = 1 To MaxPipeIndex
      With PipeObj(I)
        Select Case .HeatTransferModel
          Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace, HT.BuriedPipe
            ConvectiveExists = -1
          Case HT.HeatFlux 'Set_Heat_Flux
            AppliedQDotExists = -1
          Case HT.FixedHeatRate 'Q_Dot_Specified
            AppliedQDotExists = -1
        End Select
      End With
    Next I

    For T = 1 To NumberOfComponentTypes(CDI.eComponentType.HeatExchanger)
      With JctHeatExch(T)
        ' Heat exchangers solved under the PAD special condition are left out of both counts.
        If .SpecialConditionSolver = SpecialConditionSolverNumber.PAD Then Continue For
        ' HexType 0 counts as convective, and any other type counts as a fixed heat rate.
        If .JHeatExch.HexType = 0 Then ConvectiveHexExists = -1 Else FixedHeatRateHexExists = -1
      End With
    Next T

    ' For example, pipes that all use HeatFlux and no heat exchangers leave AppliedQDotExists at
    ' -1 and the other two flags at 0, so the message is shown and False is returned.
    If ConvectiveHexExists OrElse AppliedQDotExists Then
      If ConvectiveExists = FALSE AndAlso FixedHeatRateHexExists = FALSE Then
        ErrString = "Applied heat rates exist for pipe or heat exchangers in the model," &
        " however, no compensating convective pipes or heat exchangers exist." &
        " In a closed loop model this will cause an unstable system that cannot be solved." &
        " Please modify your model accordingly."
        Call ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
        Return False
      End If
    End If

    Return True
  End Function

End Module
