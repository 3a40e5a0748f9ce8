''' <summary>
''' Holds one solver leg as an ordered chain of pipes and the junctions between them, together with
''' the leg's flow, resistance and pressure-change terms. Pipes are kept as (tag, index) pairs in
''' the order they are added, and a negated index marks a pipe laid against the leg's direction.
''' Junctions sit in a parallel list: slot 0 is the starting junction, and AddJct places each other
''' junction in the slot just after its upstream pipe's position. StartingJctMissing records whether
''' slot 0 is a real junction, and it decides what FirstJctIndex and LastJctIndex report. Callers
''' fill a leg with AddPipe and AddJct after ReinitializeLeg, which New also runs, may flip it with
''' ReverseLeg, and SetCriticalPressureStatus then reads the end junctions' pressures.
''' </summary>
Class SolverLegObject
    ''' <summary>
    ''' Each entry is (tag, index). The index is stored negated for a pipe running against the leg
    ''' direction, which GetPipeDirectionSign, PipeIndexSigned and ReverseLeg rely on.
    ''' </summary>
    Private mvarPipes As New List(Of Tuple(Of Integer, Integer))
    ''' <summary>
    ''' Each entry is (tag, index), read through the 0-based JctTag and JctIndex. AddJct may put a
    ''' (0,0) filler in slot 0.
    ''' </summary>
    Private mvarJcts As New List(Of Tuple(Of Integer, Integer))

    Friend ReadOnly Property NumPipes As Integer
        Get
            Return mvarPipes.Count
        End Get
    End Property
    ''' <summary>
    ''' 1-based, like PipeIndex and PipeIndexSigned. An index outside 1..NumPipes skips the
    ''' assignment, so 0 is returned.
    ''' </summary>
    Default Friend ReadOnly Property PipeTag(ByVal Index As Integer) As Integer
        Get
            If (Index > 0 And Index <= NumPipes) Then
                PipeTag = mvarPipes((Index - 1)).Item1
            End If
        End Get
    End Property
    Friend ReadOnly Property PipeIndex(ByVal Index As Integer) As Integer
        Get
            If (Index > 0 And Index <= NumPipes) Then
                ' Drops the direction sign so the result can index PipeObj directly.
                PipeIndex = Math.Abs(mvarPipes((Index - 1)).Item2)
            End If
        End Get
    End Property
    Friend ReadOnly Property PipeIndexSigned(ByVal Index As Integer) As Integer
        Get
            If (Index > 0 And Index <= NumPipes) Then
                PipeIndexSigned = mvarPipes((Index - 1)).Item2
            End If
        End Get
    End Property

    Friend ReadOnly Property NumJcts() As Integer
        Get
            Return mvarJcts.Count
        End Get
    End Property
    ''' <summary>
    ''' 0-based, unlike the pipe properties. Out-of-range positions return 0.
    ''' </summary>
    Friend ReadOnly Property JctIndex(ByVal Index As Integer) As Integer
        Get
            If (Index >= 0 And Index <= NumJcts - 1) Then
                JctIndex = mvarJcts(Index).Item2
            End If
        End Get
    End Property
    Friend ReadOnly Property JctTag(ByVal Index As Integer) As Integer
        Get
            If (Index >= 0 And Index <= NumJcts - 1) Then
                JctTag = mvarJcts(Index).Item1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Sum of the pressure terms the leg adds along its direction; CompressorDPArray is not part of
    ''' it.
    ''' </summary>
    Friend Function dPAddLeg() As Double
        Return PumpDPArray + JetPumpDPArray + LegDP_Hydro + AddedTYPressureInLeg
    End Function

    ''' <summary>
    ''' Places the junction in the slot after its upstream pipe's 1-based position: with two pipes,
    ''' an upstream pipe at position 2 puts the junction in slot 2. With no pipes yet it goes into
    ''' slot 0 as the starting junction. A zero upstream index, or an upstream pipe not in the leg,
    ''' appends it. A zero tag or zero index adds nothing.
    ''' </summary>
    Friend Sub AddJct(ByRef JctTag As Integer, ByRef JctIndex As Integer, ByRef UpstreamPipeIndex As Integer)
        If JctTag = 0 Or JctIndex = 0 Then Exit Sub

        Dim i As Integer = -1

        If NumPipes = 0 Then
            i = 0
        ElseIf UpstreamPipeIndex = 0 Then
            i = NumJcts
        Else
            ' The lookup matches only when the stored tag equals
            ' PipeObj(UpstreamPipeIndex).Number. The negated form is tried next to find a reversed
            ' pipe.
            i = mvarPipes.IndexOf(Tuple.Create(PipeObj(UpstreamPipeIndex).Number, UpstreamPipeIndex)) + 1
            If i = 0 Then i = mvarPipes.IndexOf(Tuple.Create(PipeObj(UpstreamPipeIndex).Number, -(UpstreamPipeIndex))) + 1
            If i = 0 Then
                i = -1
            End If
        End If

        If i < 0 Then i = NumJcts
        ' Slot 1 on an empty list: a (0,0) filler takes slot 0 so the junction still lands after
        ' the first pipe, and StartingJctMissing stays set.
        If i = 1 And mvarJcts.Count = 0 Then
            mvarJcts.Insert(0, Tuple.Create(0, 0))
        ElseIf i > mvarJcts.Count Then
            ' Clamps the slot so Insert never reaches past the end of the list.
            i = mvarJcts.Count
        End If

        mvarJcts.Insert(i, Tuple.Create((JctTag), (JctIndex)))

        ' Only a junction placed in slot 0 counts as the leg's starting junction.
        If i = 0 Then StartingJctMissing = False

    End Sub

    ''' <summary>
    ''' Appends in call order, so pipes must be added in leg order, with a negative index for a pipe
    ''' reversed relative to the leg.
    ''' </summary>
    Friend Sub AddPipe(ByRef PipeTag As Integer, ByRef PipeIndex As Integer)
        If PipeTag = 0 Or PipeIndex = 0 Then Exit Sub

        mvarPipes.Add(Tuple.Create((PipeTag), (PipeIndex)))

    End Sub
    ''' <summary>
    ''' Returns 0 when there are no junctions or when slot 0 does not hold a real starting junction.
    ''' </summary>
    Friend ReadOnly Property FirstJctIndex() As Integer
        Get
            If NumJcts > 0 Then
                If Not StartingJctMissing Then
                    FirstJctIndex = mvarJcts(0).Item2
                Else
                    FirstJctIndex = 0
                End If
            End If
        End Get
    End Property

    Friend StartingJctMissing As Boolean
    ''' <summary>
    ''' Returns 1 when the pipe is stored with a positive index, -1 when it is stored negated, and 0
    ''' when it is not in the leg. The sign of the argument is ignored.
    ''' </summary>
    Friend ReadOnly Property GetPipeDirectionSign(ByVal InputPipeIndex As Integer) As Integer
        Get

            Dim UsePipeIndex As Integer = Math.Abs(InputPipeIndex)

            Dim i As Integer = mvarPipes.IndexOf(Tuple.Create(PipeObj(UsePipeIndex).Number, UsePipeIndex))
            If Not i < 0 Then Return 1

            i = mvarPipes.IndexOf(Tuple.Create(PipeObj(UsePipeIndex).Number, -(UsePipeIndex)))
            If Not i < 0 Then Return -1
            Return 0

        End Get
    End Property
    ''' <summary>
    ''' Reports the final junction only when the count shows the far end is present: NumPipes + 1
    ''' junctions with a starting junction, or NumPipes without one. For example, 2 pipes with a
    ''' starting junction but only 2 junctions gives 0.
    ''' </summary>
    Friend ReadOnly Property LastJctIndex() As Integer
        Get
            If NumJcts > 0 Then
                If Not StartingJctMissing And (NumJcts = NumPipes + 1) Then
                    LastJctIndex = mvarJcts(NumJcts - 1).Item2
                ElseIf StartingJctMissing And NumJcts = NumPipes Then
                    LastJctIndex = mvarJcts(NumJcts - 1).Item2
                Else
                    LastJctIndex = 0
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 for an empty leg. The sign is kept only when ReturnSignedIndex is True.
    ''' </summary>
    Friend ReadOnly Property LastPipeIndex(Optional ByVal ReturnSignedIndex As Boolean = False) As Integer
        Get

            If NumPipes > 0 Then
                LastPipeIndex = mvarPipes(NumPipes - 1).Item2
            End If

            If Not ReturnSignedIndex Then LastPipeIndex = Math.Abs(LastPipeIndex)

        End Get
    End Property

    ''' <summary>
    ''' Gives the pipe's 1-based position in the leg in either stored direction. It returns 0 when
    ''' the index is outside 1..MaxPipeIndex or the pipe is not in the leg.
    ''' </summary>
    Friend Function LocationInLeg(ByRef PipeIndex As Integer) As Integer
        If PipeIndex > 0 And PipeIndex <= MaxPipeIndex Then
            Dim pos As Integer = mvarPipes.IndexOf(Tuple.Create(PipeObj(PipeIndex).Number, PipeIndex)) + 1
            If pos = 0 Then
                Return mvarPipes.IndexOf(Tuple.Create(PipeObj(PipeIndex).Number, -(PipeIndex))) + 1
            Else
                Return pos
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns a fraction from 0 to 1, not a percent: the length of the pipes at positions 1
    ''' through PipePosition over the whole leg length. Lengths 100 and 300 with PipePosition 1 give
    ''' 100/400 = 0.25. A leg of zero total length gives 0.
    ''' </summary>
    Friend Function PercentLengthAlongLeg(ByRef PipePosition As Integer) As Single

        Dim SumFt As Single = 0
        Dim TotalFt As Single = 0

        Dim i, tIdx As Integer

        For i = 1 To NumPipes
            tIdx = PipeIndex(i)
            If i <= PipePosition Then SumFt += (PipeObj(tIdx).LengthTotalFeet)
            TotalFt += (PipeObj(tIdx).LengthTotalFeet)
        Next i

        If TotalFt > 0 Then Return SumFt / TotalFt
        Return 0

    End Function

    ''' <summary>
    ''' Any index other than the first junction's, including one not in this leg, returns the first
    ''' junction.
    ''' </summary>
    Friend Function GetOtherJctIndex(ByRef CurrentJctIndex As Integer) As Integer

        If CurrentJctIndex = FirstJctIndex Then
            Return LastJctIndex
        Else
            Return FirstJctIndex
        End If

    End Function

    Friend Function JctIndexAtEndPoint(ByRef EndPoint As Integer) As Integer

        ' Endpoint 1 is the start; every other value means the far end.
        If (EndPoint = 1) Then
            Return FirstJctIndex
        Else
            Return LastJctIndex
        End If

    End Function

    ''' <summary>
    ''' True when any pipe in the leg has ChokeStatus CHOKED_REGULAR; the loop stops at the first
    ''' such pipe.
    ''' </summary>
    Friend Property ChokedPipesInLegLeg() As Boolean
        Get
            Dim i, tIdx As Integer
            Dim RetVal As Boolean = False
            For i = 1 To NumPipes
                tIdx = PipeIndex(i)
                If PipeObj(tIdx).ChokeStatus = ChokeParams.CHOKED_REGULAR Then
                    RetVal = True
                    Exit For
                End If
            Next i
            Return RetVal
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Pairs the pipe at each list position with the junction in the same slot, so the slot 0
    ''' junction is shown again beside pipe 1.
    ''' </summary>
    Friend Sub dbgPrintObjsInLeg()
        Debug.Print("# Pipes  = " & NumPipes)
        Debug.Print("# Jcts   = " & NumJcts)
        Debug.Print("J0 Valid = " & Not StartingJctMissing)
        Debug.Print("")
        If Not StartingJctMissing Then
            Debug.Print("J0:" & vbTab & "Idx=" & ToSTR(mvarJcts(0).Item2) & "  Tag=" & ToSTR(mvarJcts(0).Item1))
        End If
        Dim i As Integer
        For i = 0 To NumPipes - 1
            Debug.Write("P" & ToSTR(i + 1) & ":" & vbTab & "Idx=" & ToSTR(mvarPipes(i).Item2) & "  Tag=" & ToSTR(mvarPipes(i).Item1) & "  -->  ")
            If i <= NumJcts - 1 Or (StartingJctMissing And i < NumJcts) Then
                Debug.Print("J" & ToSTR(i) & ":" & vbTab & "Idx=" & ToSTR(mvarJcts(i).Item2) & "  Tag=" & ToSTR(mvarJcts(i).Item1))
            Else
                Debug.Print(" ")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets the chain and every term dPAddLeg sums. RLeg, FlowLeg, LegType and the choke fields
    ''' keep their values.
    ''' </summary>
    Friend Sub ReinitializeLeg()
        mvarPipes.Clear()
        mvarJcts.Clear()
        ' A fresh leg has no starting junction until AddJct fills slot 0.
        StartingJctMissing = True
        PumpDPArray = 0
        CompressorDPArray = 0
        JetPumpDPArray = 0
        LegDP_Hydro = 0
        AddedTYPressureInLeg = 0
        CriticalPressureStatus = 0
        FluidIndex = 1
        FluidGroup = 0
        FluidPipeIndex = 0
    End Sub

    ''' <summary>
    ''' Reverses the pipe order and negates every stored index, so each GetPipeDirectionSign result
    ''' flips: pipes (7,3),(8,-5) become (8,5),(7,-3). The junction list is then reversed, so the
    ''' former last junction moves to slot 0.
    ''' </summary>
    Friend Sub ReverseLeg()
        Dim i As Integer

        Dim TempJcts As New List(Of Tuple(Of Integer, Integer))

        ' Makes one more slot than NumJcts; only the first NumJcts are copied back.
        For i = 0 To NumJcts
            TempJcts.Add(Tuple.Create(0, 0))
        Next

        Dim T As Tuple(Of Integer, Integer)

        'start with the Pipes Array
        For i = 0 To (NumPipes \ 2) - 1
            T = mvarPipes(i)
            mvarPipes(i) = Tuple.Create(mvarPipes(NumPipes - i - 1).Item1, mvarPipes(NumPipes - i - 1).Item2)
            mvarPipes(NumPipes - i - 1) = Tuple.Create(T.Item1, T.Item2)
        Next
        For i = 0 To NumPipes - 1
            mvarPipes(i) = Tuple.Create(mvarPipes(i).Item1, -(mvarPipes(i).Item2))
        Next i

        ' A count equal to NumPipes means one end lacks a junction. Reversing moves that gap to
        ' the other end, so the flag toggles; with any other count it is kept.
        If StartingJctMissing Then
            If NumJcts = NumPipes Then
                StartingJctMissing = False
            End If
        Else
            If NumJcts = NumPipes Then
                StartingJctMissing = True
            End If
        End If

        'Next the Jcts Array
        For i = 0 To NumJcts - 1
            TempJcts(NumJcts - i - 1) = Tuple.Create(mvarJcts(i).Item1, mvarJcts(i).Item2)
        Next
        For i = 0 To NumJcts - 1
            mvarJcts(i) = Tuple.Create(TempJcts(i).Item1, TempJcts(i).Item2)
        Next i

    End Sub

    Private Sub Class_Initialize_Renamed()
        ReinitializeLeg()
    End Sub

    ''' <summary>
    ''' Running ReinitializeLeg here makes every new leg start empty, with StartingJctMissing set
    ''' and FluidIndex 1.
    ''' </summary>
    Friend Sub New()
        Class_Initialize_Renamed()
    End Sub

#If DEBUG Then
    ''' <summary>
    ''' Builds one line per list in "index(tag)" form and sends it to the general debug file or to
    ''' Debug output.
    ''' </summary>
    Friend Sub dbgPrintObjList(ByVal SendToGenDebugFile As Boolean)
        Dim i As Integer
        Dim s As String = "#Pipes =" & ToSTR(NumPipes) & ": "
        For i = 0 To NumPipes - 1
            If i = 0 Then
                s = s & ToSTR(mvarPipes(i).Item2) & "(" & ToSTR(mvarPipes(i).Item1) & ")"
            Else
                s = s & ", " & ToSTR(mvarPipes(i).Item2) & "(" & ToSTR(mvarPipes(i).Item1) & ")"
            End If
        Next i
        If SendToGenDebugFile Then
            WriteDebugLineToFile(s, 0, "", 8, 0, False)
        Else
            Debug.Print(s)
        End If
        s = "#Jcts =" & ToSTR(NumJcts) & ": "
        For i = 0 To NumJcts - 1
            If i = 0 Then
                s = s & ToSTR(mvarJcts(i).Item2) & "(" & ToSTR(mvarJcts(i).Item1) & ")"
            Else
                s = s & ", " & ToSTR(mvarJcts(i).Item2) & "(" & ToSTR(mvarJcts(i).Item1) & ")"
            End If
        Next i
        If SendToGenDebugFile Then
            WriteDebugLineToFile(s, 0, "", 8, 0, False)
        Else
            Debug.Print(s)
        End If
    End Sub
#End If

#Region " Properties "
    Friend LegType As legtypeEnum
    ''' <summary>
    ''' RLeg and RLegChoke feed the back-pressure test in SetCriticalPressureStatus.
    ''' </summary>
    Friend RLeg As Double
    Friend RLegChoke As Double
    ''' <summary>
    ''' Its sign picks which end SetCriticalPressureStatus treats as upstream; zero counts as
    ''' forward.
    ''' </summary>
    Friend FlowLeg As Double
    Friend FlowLegUserUnits As Single
    Friend CriticalPressureStatus As Integer
    ''' <summary>
    ''' PumpDPArray, JetPumpDPArray, LegDP_Hydro and AddedTYPressureInLeg are summed by dPAddLeg.
    ''' </summary>
    Friend PumpDPArray As Double
    Friend CompressorDPArray As Double
    Friend JetPumpDPArray As Double
    Friend LegDP_Hydro As Double
    Friend AddedTYPressureInLeg As Double
    Friend FlowGroup As leggroupEnum
    Friend IsAPumpInLeg As Boolean
    Friend ChokeStatus As GlobalDeclarations.ChokeParams
    Friend LegDoneStatus As Integer
    Friend FluidIndex As Integer
    Friend FluidGroup As Integer
    Friend FluidPipeIndex As Integer

#End Region


    ''' <summary>
    ''' A ChokeStatus at or below CHOKED_JUNCTIONS gives S1 outright. Otherwise the first junction
    ''' is upstream when FlowLeg &gt;= 0 and the last one when flow is negative. dPAddLeg is added
    ''' going forward and subtracted going backward before the result is compared with the
    ''' downstream pressure.
    ''' </summary>
    Friend Sub SetCriticalPressureStatus()
        If ChokeStatus <= ChokeParams.CHOKED_JUNCTIONS Then
            CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS1
        Else
            Dim BP As Double
            If FlowLeg >= 0 Then
                If JctObj(FirstJctIndex).OutputPressureStag + dPAddLeg() - _
                 JctObj(LastJctIndex).OutputPressureStag >= 0 Then
                    ' A downstream junction with equation number 0 is classed S1 without the
                    ' back-pressure test.
                    If JctObj(LastJctIndex).JctEqnNumber = 0 Then
                        CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS1
                    Else
                        With JctObj(FirstJctIndex)
                            ' Back pressure BP = P * (1 - P * RLeg / RLegChoke^2) at the upstream
                            ' junction. P = 100, RLeg = 0.5 and RLegChoke = 10 give BP = 50, so a
                            ' downstream 60 is S2 and a downstream 40 is critical.
                            BP = .OutputPressureStag * (1 - ((.OutputPressureStag * RLeg) / (RLegChoke ^ 2)))
                        End With
                        If JctObj(LastJctIndex).OutputPressureStag > BP Then
                            CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS2
                        Else
                            CriticalPressureStatus = CritParamsEnum.CritParamsConingAndCritical
                        End If
                    End If
                Else
                    'Not Converging and not Critical
                    If JctObj(FirstJctIndex).JctEqnNumber = 0 Then
                        CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS1
                    Else
                        CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS2
                    End If
                End If
            Else
                ' Mirrors the forward branch with the ends swapped and the added pressure
                ' subtracted.
                If JctObj(LastJctIndex).OutputPressureStag - dPAddLeg() - _
                 JctObj(FirstJctIndex).OutputPressureStag >= 0 Then
                    If JctObj(FirstJctIndex).JctEqnNumber = 0 Then
                        CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS1
                    Else
                        With JctObj(LastJctIndex)
                            BP = .OutputPressureStag * (1 - ((.OutputPressureStag * RLeg) / (RLegChoke ^ 2)))
                        End With
                        If JctObj(FirstJctIndex).OutputPressureStag > BP Then
                            CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS2
                        Else
                            CriticalPressureStatus = CritParamsEnum.CritParamsConingAndCritical
                        End If
                    End If
                Else
                    'Not Converging and not Critical
                    If JctObj(LastJctIndex).JctEqnNumber = 0 Then
                        CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS1
                    Else
                        CriticalPressureStatus = CritParamsEnum.CritParamsConingAndNotCriticalS2
                    End If
                End If
            End If
        End If
    End Sub


#Region " Enumerations "
    ''' <summary>
    ''' Values held in LegType. Several names share a number, as the notes below record, so
    ''' comparisons cannot tell those names apart.
    ''' </summary>
    Friend Enum legtypeEnum
        legtypeVariable = 0
        legtypeDependent = 1
        legtypeDependentIndirect = 2
        legtypeDependentDirect = 3
        legtypeSummed = 4
        legtypeSet = 5
        legtypeSetExternal = 6
        legtypeSetInternal = 7
        legtypeClosed = 8
        legtypeTopping = 9
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        legtypeKnownDirect = 10
        ' The first leg type MapFlowGroups (SOLVMOD2.MachAndMarchFlowCalcs.vb) groups by its flow path: above the
        ' dependent legs, whose own branch follows it, and not above the summed leg, which
        ' SetFlowGroup groups as it does the set internal one, so it is legtypeSummed's number.
        legtypeArbitrary = 4
        ' The first leg type of known flow: ReCalcFlowGroups (SOLVMOD2.HeatExchangerAndFlowGroups.vb) works out the
        ' pressures of the dependent and inflow groups' legs from their flows, types from it up to
        ' legtypeClosed, so it is legtypeDependent's number.
        legClosed_Pressure = 1
        ' An unknown-flow (variable) leg: SolveMod.UpdateFlowsAndPressures.vb takes types below it as known flows and
        ' solves the rest, so it is legtypeVariable's number.
        legtypeUnknownFwd = 0
        legtypePipeSumDependent = 14
        legtypeCombSumDependent = 15
        legtypePipe = 16
        LegTypePump = 17
        legtypeMaxSolvableLegType = 18
    End Enum
    ''' <summary>
    ''' Values held in FlowGroup.
    ''' </summary>
    Friend Enum leggroupEnum
        leggroupVariable = 0
        leggroupDependent = 1
        leggroupInflow = 2
        leggroupOutflow = 3
        leggroupClosed = 4
    End Enum
#End Region

End Class
