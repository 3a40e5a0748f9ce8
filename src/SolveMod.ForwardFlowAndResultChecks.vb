' Post-solution checks that turn solver output into warnings through MessageManager.addMessage,
' each building a list of display strings (object number and name, sometimes a time) before adding
' one message of a fixed type. Most checks walk pipes or junctions in output row order via
' PipeIndexFromRow and JctIndexFromRow. Negative-flow checks load a steady flow array once per
' pass; transient runs instead pull each object's whole time history and reduce it with
' GetMaxMin2D. Tank drain/overflow, pump check valve, relaxation, pipe elevation and tee
' arrangement checks follow the same pattern. BuildClosedByTags, ClosedByTagHasToken and CalcTRef
' are junction helpers for tag merging and a flow-weighted temperature.
Option Strict Off
Option Explicit On
Imports CodeBase.GlobalDeclarations
Imports CodeBase.MessageMgr
Partial Module SolveMod


    'Checks pipes and junctions for negative flow and issues warning messages


    Private Sub BuildClosedByTags(ByRef JctIndex As Integer, ByRef LegIndex As Integer, ByRef ClosedByTag As String, ByRef Changed As Integer)

        ' Whatever ClosedByTag holds on entry is replaced by the PipeClosedBy tag of LegIndex's
        ' first pipe. Tokens from every other leg touching JctIndex are then appended to it.
        ' Changed is only ever set to True here, never cleared, so the caller must reset it before
        ' each pass.
        Dim CurrPipeIndex As Integer
        Dim CurrLegIndex As Integer
        Dim JIndex As Integer
        Dim PIndex As Integer
        Dim JctClosedByTag As String
        Dim MinTagIndex As Integer
        Dim LocalJctClosedByTag As String
        Dim Pipeindex As Integer
        Dim JCtr As Integer
        Dim LegAlreadyProcessed() As Boolean

        'set up the calling routine so that it keeps calling this routine until the ClosedByTag does not change
        'if it does change then set the pipeclosedby tag of the first pipe leading the appropriate leg to the new ClosedByTag
        'and also set a flag which gets passed back so that the calling routine can loop again to be sure the new pipeclosedbytag has been processed.

        Pipeindex = SolverLegObj(LegIndex).PipeIndex(1)
        ClosedByTag = PipeObj(Pipeindex).PipeClosedBy

        ' Indexed by solver leg number, so several pipes of one leg meeting the junction cause
        ' only one merge of that leg's tag.
        ReDim LegAlreadyProcessed(NumSolverLegObjs)

        ' GetNthPipeIndex can return zero or less for a slot with no pipe; those slots are
        ' skipped.
        For JCtr = 1 To JctObj(JctIndex).NumberOfPipes
            Pipeindex = GetNthPipeIndex(JctIndex, JCtr, False)
            If Pipeindex > 0 Then
                CurrLegIndex = PipeObj(Pipeindex).PipeInWhichLeg
                If Not CurrLegIndex = LegIndex Then
                    'this is a pipe that is directly connected to the test junction but does not lead
                    If LegAlreadyProcessed(CurrLegIndex) = False Then
                        CurrPipeIndex = SolverLegObj(CurrLegIndex).PipeIndex(1)
                        JctClosedByTag = PipeObj(CurrPipeIndex).PipeClosedBy
                        LegAlreadyProcessed(CurrLegIndex) = True
                        ' Splits the tag into tokens that each start at a "J" or "P". Example
                        ' "J3P12J7": P is found at 1 and J at 5, so "J3" is cut off. Then "P12" is
                        ' cut off at the J found at 3. "J7" has no later J or P, so it is taken
                        ' whole and the tag becomes empty.
                        Do While Not String.IsNullOrEmpty(JctClosedByTag)
                            ' The search starts at position 1 so that a token's own leading letter
                            ' is not found as the next split point; this also keeps every cut
                            ' token at least one character long.
                            JIndex = JctClosedByTag.IndexOf("J", 1)
                            PIndex = JctClosedByTag.IndexOf("P", 1)
                            If JIndex = -1 Then
                                MinTagIndex = PIndex
                            ElseIf PIndex = -1 Then
                                MinTagIndex = JIndex
                            Else
                                If JIndex < PIndex Then
                                    MinTagIndex = JIndex
                                Else
                                    MinTagIndex = PIndex
                                End If


                            End If
                            ' Neither letter was found after the first character, so the rest of
                            ' the string is the last token.
                            If MinTagIndex = -1 Then
                                LocalJctClosedByTag = JctClosedByTag
                                JctClosedByTag = ""
                            Else
                                LocalJctClosedByTag = JctClosedByTag.Substring(0, MinTagIndex)
                                JctClosedByTag = JctClosedByTag.Substring(MinTagIndex)
                            End If
                            ' Only whole-token matches count. Appending "J1" to a tag that already
                            ' holds "J12" is still done, because "J12" does not contain "J1" as a
                            ' whole token.
                            If Not ClosedByTagHasToken(ClosedByTag, LocalJctClosedByTag) Then
                                ClosedByTag = ClosedByTag & LocalJctClosedByTag
                                Changed = True
                            End If
                        Loop
                    End If
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' True when Token occurs in Tag as a whole token, that is followed by "J", "P" or the end.
    ''' </summary>
    Friend Function ClosedByTagHasToken(ByVal Tag As String, ByVal Token As String) As Boolean
        ' Each hit of Token is checked for what follows it. A hit followed by another character is
        ' rejected and the search resumes one character later. Example: Tag "J12P3" with Token
        ' "J12" returns True (next char "P"), with "J1" returns False (next char "2").
        Dim Pos As Integer = Tag.IndexOf(Token)
        Do While Pos <> -1
            ' Only the character after the match is tested, not the one before it, so a match that
            ' starts inside a longer token still counts when it ends at a boundary.
            If Pos + Token.Length = Tag.Length OrElse Tag(Pos + Token.Length) = "J"c OrElse Tag(Pos + Token.Length) = "P"c Then Return True
            Pos = Tag.IndexOf(Token, Pos + 1)
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Flow-weighted average stagnation temperature over the legs at the junction whose signed
    ''' entry has the same sign as their flow. Example: flows 2 and 3 at 100 and 200 give (200 +
    ''' 600) / 5 = 160.
    ''' </summary>
    Private Function CalcTRef(ByRef jct As Integer) As Single

        Dim i, LegID As Integer
        Dim fSum As Single
        Dim hSum As Single
        Dim LastPipeIndex As Integer
        Dim h As Single

        For i = 1 To JctObj(jct).NumLegsAtJct
            LegID = JctObj(jct).LegsAtJct(i)
            ' A leg with zero flow has sign 0 and is never counted. Positive entries use the last
            ' pipe's end-2 temperature and negative entries the first pipe's end-1 temperature,
            ' i.e. the pipe end attached to this junction.
            If System.Math.Sign(JctObj(jct).LegsAtJctSigned(i)) = System.Math.Sign(SolverLegObj(LegID).FlowLeg) Then
                If JctObj(jct).LegsAtJctSigned(i) > 0 Then
                    LastPipeIndex = SolverLegObj(LegID).LastPipeIndex(False)
                    fSum = fSum + Math.Abs(PipeObj(LastPipeIndex).OutputFlowPipe)
                    h = PipeObj(LastPipeIndex).OutputTemperatureStag(2)
                    hSum = hSum + Math.Abs(PipeObj(LastPipeIndex).OutputFlowPipe) * h
                Else
                    LastPipeIndex = SolverLegObj(LegID).PipeIndex(1)
                    fSum = fSum + Math.Abs(PipeObj(LastPipeIndex).OutputFlowPipe)
                    h = PipeObj(LastPipeIndex).OutputTemperatureStag(1)
                    hSum = hSum + Math.Abs(PipeObj(LastPipeIndex).OutputFlowPipe) * h

                End If

            End If


        Next
        ' With no qualifying flow the function returns its default value, 0, instead of dividing
        ' by zero.
        If Not fSum = 0 Then
            CalcTRef = hSum / fSum
        End If

    End Function

    ''' <summary>
    ''' Runs three passes: pipes carrying additional loss items, general junctions, then junctions
    ''' of type 16 using output variable 27. Each pass warns when a flow is negative but still above
    ''' the value from GetSpecialOutputFlags(0, True).
    ''' </summary>
    Private Sub ChkForwardFlow()

        Dim FlowArray() As Double
        Dim MaxFlowArray(,) As Double
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim CurrFlow As Double
        ' Despite its name, this flag means "steady flow array not yet loaded". It starts True so
        ' the first qualifying object in a pass loads the array once for all objects.
        Dim NegFlowFound As Boolean = True
        Dim NegFlowValue As Double
        Dim flowType As String

        Dim currRow As Integer

        For currRow = 1 To MaxPipeIndex
            PipeIndex = PipeIndexFromRow(currRow)
            With PipeObj(PipeIndex)
                If EmptyString(.PipeLossString) Then
                Else
                    Dim lossString As String = .PipeLossString
                    Dim inx As Integer = 1
                    Dim AddLossCategory As FittingLossItem.addlossCatEnum
                    Dim positionInAddLoss, identifier, subType, variableDataSetNum As Integer
                    Dim diameter1, length1 As Single

                    ' Loss items are parsed one by one from the pipe's loss string until
                    ' ParseLossString returns a negative identifier. Items with identifier zero or
                    ' aliVSCV never trigger the flow test.
                    Do
                        AddLossMgr.ParseLossString(inx, lossString, AddLossCategory, identifier, subType, diameter1, length1, variableDataSetNum)
                        If identifier > 0 And Not (identifier = AddLossIdentifierENUM.aliVSCV) Then
                            If NegFlowFound Then
                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                    ReDim FlowArray(GlobalDeclarations.MaxPipeIndex)
                                    GetPipeOutputVars(FlowArray, PipeVariables.variableTypeEnum.PipeOutputVarFlowRate, "lbm/sec", 0, False, True, -1, False)
                                    CurrFlow = FlowArray(PipeIndex)
                                End If
                                NegFlowFound = False
                            End If
                            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                CurrFlow = FlowArray(PipeIndex)

                            Else
                                ' Transient runs rebuild the full time history for this pipe on
                                ' every qualifying item and take CurrFlow from GetMaxMin2D. Only
                                ' this branch sets flowType, which the XTS message text uses.
                                ReDim MaxFlowArray(PipeIndex, TransientControl.TotalTimeSteps)
                                GetPipeOutputVarsTimeRange(MaxFlowArray, PipeVariables.variableTypeEnum.PipeOutputVarFlowRate, "lbm/sec", PipeIndex, False, True, -1, -1)
                                GetMaxMin2D(MaxFlowArray, objtypesEnum.objtypePipe, PipeIndex, 0.0, NegFlowValue, "", flowType, -1, -1)
                                CurrFlow = NegFlowValue
                            End If

                            ' The lower bound from GetSpecialOutputFlags keeps flows at or below
                            ' that value from being reported. With And, both comparisons are
                            ' always evaluated.
                            If CurrFlow < 0.0 And CurrFlow > GetSpecialOutputFlags(0, True) Then
                                Dim TransientDescription As Boolean = False


                                Dim MsgItems As List(Of String) = New List(Of String)

                                MsgItems.Add(PipeObj(PipeIndex).NumberAndName(False, 1, False))
                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                    TransientDescription = True
                                    MsgItems.Add(AddParen(flowType & " " & GetCustomDisplayUnit(UnitTypeENUM.unittypeTime, OutputData.TimeFormat), False))
                                End If
                                MessageManager.addMessage(messageTypeEnum.PipeNegFlow, MsgItems, PipeObj(PipeIndex).Number, TransientDescription)
                                ' At most one warning per pipe; without this, a pipe with several
                                ' loss items would be reported once per item.
                                Exit Do
                            End If
                        End If
                    Loop Until identifier < 0
                End If
            End With
        Next

        ' Re-armed so the junction pass reloads FlowArray sized by MaxJctIndex; otherwise it would
        ' read the pipe-sized flow array by junction index.
        NegFlowFound = True
        For currRow = 1 To MaxJctIndex
            JctIndex = JctIndexFromRow(currRow)
            With JctObj(JctIndex)
                Select Case .JctType
                    ' Empty case: these junction types are excluded from the general junction
                    ' pass. Type 16 gets its own pass below.
                    Case 1, JctType.Tank, 4, JctType.Tee, 16, JctType.Pump, 22 To 27
                    Case Else
                        If .JctType = JctType.CheckValve And Not JctIsPDCV(JctIndex) Then
                            'only the PDCV opens forward, so must close forward by checking for negative flow
                        ElseIf ReliefValveType(JctIndex) = CheckValveType.checkValveSpray And SprayJctIsOpen(JctIndex) Then
                            'flow goes backward when spraying
                        Else
                            ' In steady runs this loads junction flow for all junctions once, at
                            ' the end given by flowAtEnd, on the first junction that reaches this
                            ' point.
                            If NegFlowFound Then
                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                    ReDim FlowArray(GlobalDeclarations.MaxJctIndex)
                                    GetJctOutputVars(FlowArray, outputVarTypeEnum.JctOutputVarFlow, "", 0, False, -1, False, flowAtEnd, True)
                                    CurrFlow = FlowArray(JctIndex)
                                End If
                                NegFlowFound = False
                            End If
                            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                CurrFlow = FlowArray(JctIndex)

                            Else
                                ReDim MaxFlowArray(JctIndex, TransientControl.TotalTimeSteps)
                                GetJctOutputVarsTimeRange(MaxFlowArray, outputVarTypeEnum.JctOutputVarFlow, "", JctIndex, False, -1, -1)
                                GetMaxMin2D(MaxFlowArray, objtypesEnum.objtypeJct, JctIndex, 0.0, NegFlowValue, "", flowType, -1, -1)
                                CurrFlow = NegFlowValue
                            End If

                            If CurrFlow < 0.0 And CurrFlow > GetSpecialOutputFlags(0, True) Then
                                Dim TransientDescription As Boolean = False


                                Dim MsgItems As List(Of String) = New List(Of String)

                                MsgItems.Add(JctObj(JctIndex).NumberAndName(False, 1, False))
                                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                    TransientDescription = True
                                    MsgItems.Add(AddParen(flowType & " " & GetCustomDisplayUnit(UnitTypeENUM.unittypeTime, OutputData.TimeFormat), False))
                                End If
                                MessageManager.addMessage(messageTypeEnum.JctNegFlow, MsgItems, JctObj(JctIndex).Number, TransientDescription)
                            End If
                        End If
                End Select
            End With
        Next

        ' Third pass, limited to junction type 16. It uses the same load-once flag and transient
        ' reduction as the junction pass above, but reads output variable 27.
        NegFlowFound = True
        For currRow = 1 To MaxJctIndex
            JctIndex = JctIndexFromRow(currRow)
            Select Case JctObj(JctIndex).JctType
                Case 16
                    If NegFlowFound Then
                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                            ReDim FlowArray(GlobalDeclarations.MaxJctIndex)
                            GetJctOutputVars(FlowArray, 27, "", 0, False, -1, False, flowAtEnd, True)
                            CurrFlow = FlowArray(JctIndex)
                        End If
                        NegFlowFound = False
                    End If
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        CurrFlow = FlowArray(JctIndex)

                    Else
                        ReDim MaxFlowArray(JctIndex, TransientControl.TotalTimeSteps)
                        GetJctOutputVarsTimeRange(MaxFlowArray, 27, "", JctIndex, False, -1, -1)
                        GetMaxMin2D(MaxFlowArray, objtypesEnum.objtypeJct, JctIndex, 0.0, NegFlowValue, "", flowType, -1, -1)
                        CurrFlow = NegFlowValue
                    End If

                    ' Uses AndAlso, unlike the two earlier passes; the comparison result is the
                    ' same.
                    If CurrFlow < 0.0 AndAlso CurrFlow > GetSpecialOutputFlags(0, True) Then
                        Dim TransientDescription As Boolean = False

                        Dim MsgItems As List(Of String) = New List(Of String)

                        MsgItems.Add(JctObj(JctIndex).NumberAndName(False, 1, False))
                        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                            TransientDescription = True
                            MsgItems.Add(AddParen(flowType & " " & GetCustomDisplayUnit(UnitTypeENUM.unittypeTime, OutputData.TimeFormat), False))
                        End If
                        MessageManager.addMessage(messageTypeEnum.JctNegFlow, MsgItems, JctObj(JctIndex).Number, TransientDescription)
                    End If

            End Select
        Next

    End Sub

    ''' <summary>
    ''' For every shown tank of a non-normal type, records the first sampled time its elevation
    ''' falls below the tank bottom and reports it. Overflow times come from TankOverflowDict rather
    ''' than from elevation data.
    ''' </summary>
    Private Sub ChkTankDrainedOrOverflowingXTS()


        Dim JctIndex As Integer
        Dim TankDrained As Boolean
        Dim TankOverflowing As Boolean
        Dim TankJctIndexes(1) As Integer
        Dim OutputArrayOfElevations() As Double
        Dim TimeIndex As Single
        Dim MsgItems As List(Of String)


        For i = 1 To MaxJctIndex

            JctIndex = JctIndexFromRow(i)

            TankDrained = False
            TankOverflowing = False

            If JctObj(JctIndex).JctType = JctType.Tank AndAlso JctObj(JctIndex).ShowInOutput <> 0 Then
                ' GetTankSumOutputVars takes a one-based list of tanks, so slot 1 holds the single
                ' tank being checked and slot 0 is unused.
                TankJctIndexes(1) = JctIndex

                ' Samples every Frequency-th time step from 0 to TotalTimeSteps. Normal tanks
                ' still have each sample fetched, but the test below never flags them.
                For timeInCurrentSec = 0 To TransientControl.TotalTimeSteps Step TransientControl.Frequency
                    ReDim OutputArrayOfElevations(1)
                    GetTankSumOutputVars(1, TankJctIndexes, OutputArrayOfElevations, outputVarTypeEnum.JctTankOutputVarTankElevationFt, "", 1, False, timeInCurrentSec, False)
                    If TankDrained = False Then
                        If Not JctObj(JctIndex).JTank.TankType = Tank.TankTypes.TankTypeNormal Then
                            If OutputArrayOfElevations(1) < JctObj(JctIndex).JTank.BottomTankElevationFt Then
                                TankDrained = True
                                TimeIndex = timeInCurrentSec
                                Exit For  '-- no more time info is desired
                            End If
                        End If
                    End If
                Next

                ' At most one drain message per tank: the scan stops at the first time below the
                ' bottom. A time unit is appended only when TimeFormat is not numeric.
                If TankDrained Then
                    MsgItems = New List(Of String)
                    MsgItems.Add(JctObj(JctIndex).NumberAndName(False, 1, True))
                    MsgItems.Add(FORMOutput.CurrentTimeText(TimeIndex, False) & If(IsNumeric(OutputData.TimeFormat), "", " " & GetCustomDisplayUnit(OutputData.TimeFormat)))
                    MessageManager.addMessage(messageTypeEnum.TankDrained, MsgItems, JctObj(JctIndex).Number, False)
                End If

            End If
        Next

        ' Keys are junction indexes and values are the times handed to CurrentTimeText. This
        ' produces one overflow message per dictionary entry.
        For Each TankJctIndex As Integer In TankOverflowDict.Keys
            MsgItems = New List(Of String)
            MsgItems.Add(JctObj(TankJctIndex).NumberAndName(False, 1, True))
            MsgItems.Add(FORMOutput.CurrentTimeText((TankOverflowDict(TankJctIndex)), False) & If(IsNumeric(OutputData.TimeFormat), "", " " & GetCustomDisplayUnit(OutputData.TimeFormat)))
            MessageManager.addMessage(messageTypeEnum.TankOverflow, MsgItems, JctObj(TankJctIndex).Number, False)
        Next

    End Sub

    Private Sub ChkNegDepthInFlow()

        Dim JctIndex(1) As Integer

    End Sub

    ''' <summary>
    ''' Warns about pipes whose end elevation difference exceeds their total length by more than
    ''' 0.1%.
    ''' </summary>
    Private Sub ChkPipeLen()

        ' check to see if user setup error

        Dim PipeInx As Integer
        Dim EleChange As Single


        '  for all the pipes
        For PipeInx = 1 To MaxPipeIndex
            ' Iterates raw pipe indexes 1 to MaxPipeIndex, not output rows. Example: a 100 ft pipe
            ' passes with a 100.05 ft rise, since the limit is 100.1 ft, but warns at 100.2 ft.
            With PipeObj(PipeInx)
                'get elevation change in pipe
                EleChange = Math.Abs(.PipeElevationFeet(1) - .PipeElevationFeet(2))

                'If the pipe node elevation difference is significantly larger than the
                'pipelength, alert the user to what is going on
                If EleChange > 1.001 * .LengthTotalFeet Then
                    ' The message lists the pipe, then its upstream and downstream junctions.
                    Dim MsgItems As List(Of String) = New List(Of String)

                    MsgItems.Add(PipeObj(PipeInx).NumberAndName(False, 1, True))
                    MsgItems.Add(JctObj(PipeObj(PipeInx).UpstreamJctIndex).NumberAndName(False, 1, False))
                    MsgItems.Add(JctObj(PipeObj(PipeInx).DownstreamJctIndex).NumberAndName(False, 1, False))
                    MessageManager.addMessage(messageTypeEnum.PipeShortElevChange, MsgItems, PipeObj(PipeInx).Number, False)
                End If

            End With
        Next

    End Sub

    Private Sub ChkPipePress()
    End Sub

    ''' <summary>
    ''' Only pumps with an integral check valve are checked. Steady runs test whether the junction
    ''' state is closed. Transient XTS runs test whether any forward-direction flow into the check
    ''' valve occurred. Other analysis types produce no message.
    ''' </summary>
    Private Sub ChkPumpResults()

        Dim i As Integer, JctIndex As Integer
        Dim AllRows(,) As Double
        Dim MaxFlowAtXV As Double
        Dim TimeOfMaxFlowAtXV As Double
        Dim TimeListOfMaxFlowAtXV, flowType As String

        For i = 1 To MaxJctIndex
            JctIndex = JctIndexFromRow(i)
            If JctObj(JctIndex).JctType = JctType.Pump Then
                With JctObj(JctIndex).JPump
                    If JctObj(JctIndex).JPump.IntegralCheckValve Then

                        Dim MsgItems As List(Of String)
                        Select Case FORMMDI.AnalysisType
                            Case analysisTypeEnum.analysisTypeSteady
                                If JctObj(JctIndex).GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusClosed Then
                                    MsgItems = New List(Of String)
                                    MsgItems.Add(JctObj(JctIndex).NumberAndName(False, 1, False))
                                    MessageManager.addMessage(messageTypeEnum.CompFanChkValveClosed, MsgItems, JctObj(JctIndex).Number, False)
                                End If
                            Case analysisTypeEnum.analysisTypeTransientXTS
                                ' The time-range array is sized up to this junction's index by all
                                ' time steps and filled for this junction only, ready for
                                ' GetMaxMin2D.
                                ReDim AllRows(JctIndex, TransientControl.TotalTimeSteps)
                                GetJctOutputVarsTimeRange(AllRows, outputVarTypeEnum.JctOutputVarFlowIntoCheckValveFwdDirection, "", JctIndex, False, -1, -1)
                                GetMaxMin2D(AllRows, objtypesEnum.objtypeJct, JctIndex, MaxFlowAtXV, TimeOfMaxFlowAtXV, TimeListOfMaxFlowAtXV, flowType, -1, -1)
                                ' Any positive maximum triggers the message. The time list from
                                ' GetMaxMin2D is shown in parentheses, and the final True marks
                                ' the message as transient.
                                If MaxFlowAtXV > 0.0 Then
                                    MsgItems = New List(Of String)
                                    MsgItems.Add(JctObj(JctIndex).NumberAndName(False, 1, False))
                                    MsgItems.Add(AddParen(TimeListOfMaxFlowAtXV & " " & GetCustomDisplayUnit(UnitTypeENUM.unittypeTime, OutputData.TimeFormat), False))
                                    MessageManager.addMessage(messageTypeEnum.CompFanChkValveClosed, MsgItems, JctObj(JctIndex).Number, True)
                                End If
                        End Select
                    End If
                End With
            End If
        Next
    End Sub

    Private Function IsWater(JctIndex)

    End Function

    ''' <summary>
    ''' Warns when a relaxation factor is at or below its own relative tolerance, checked only when
    ''' the matching solution type setting is nonzero. The messages carry no items and object number
    ''' -1.
    ''' </summary>
    Private Sub ChkRelax()

        If ComponentData.SolutionData.PressureType <> 0 Then
            If PressureRelax <= RelPressureTolerance Then
                Dim MsgItems As List(Of String) = New List(Of String)
                MessageManager.addMessage(messageTypeEnum.RelaxationLowerPressureTolerance, MsgItems, -1, False)
            End If
        End If

        If ComponentData.SolutionData.FlowType <> 0 Then
            If FlowRelax <= RelFlowTolerance Then
                Dim MsgItems As List(Of String) = New List(Of String)
                MessageManager.addMessage(messageTypeEnum.RelaxationLowerFlowTolerance, MsgItems, -1, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Re-runs the automatic arrangement for auto-arranged tees that do not use correction-factor
    ''' losses. Any tee whose result differs from its stored pipe order, or whose arrangement fails,
    ''' is counted as inconsistent. All of them go into one combined message.
    ''' </summary>
    Private Sub CheckDetailedTeeArrangement()

        Dim i As Integer
        Dim JctIndex As Integer

        Dim changed As Boolean
        Dim pipeNums As List(Of Integer)
        Dim currPipe As Integer, NextJUnct As Integer
        Dim success As Integer
        Dim AutoArrangeCount As Integer = 0

        Dim MsgItems As List(Of String) = New List(Of String)

        For i = 1 To MaxJctIndex
            JctIndex = JctIndexFromRow(i)
            If JctObj(JctIndex).JctType = JctType.Tee Then
                If JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Then
                    changed = False
                    If JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Or JctObj(JctIndex).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange Then
                        If Not JctObj(JctIndex).JTeeWye.LossType = TeeWye.LossTypeEnum.CorrectionFactor Then
                            ' Four slots so pipe positions 1 to 3 can be used directly; slot 0
                            ' stays unused.
                            pipeNums = New List(Of Integer)(New Integer() {0, 0, 0, 0})
                            success = False
                            For currPipe = 1 To 3
                                pipeNums(currPipe) = JctObj(JctIndex).PipeNumber(currPipe)
                            Next
                            ' DetermineTeeWyeAutoArrangement may reorder pipeNums and reports
                            ' through success. success is an Integer, so any nonzero value counts
                            ' as True below.
                            Call DetermineTeeWyeAutoArrangement(JctIndex, pipeNums, NextJUnct, False, success, False)
                            If success Then
                                For currPipe = 1 To 3
                                    If Not JctObj(JctIndex).PipeNumber(currPipe) = pipeNums(currPipe) Then
                                        changed = True
                                        Exit For
                                    End If
                                Next
                            Else
                                ' A failed arrangement is reported as well, even though there is
                                ' no new order to compare.
                                changed = True
                            End If
                            If changed Then
                                ' Names only the first ten inconsistent tees. Example: 13 found
                                ' gives 10 names and, below, a trailing item of 3.
                                If AutoArrangeCount < 10 Then
                                    MsgItems.Add(JctObj(JctIndex).NumberAndName(True, 1, True))
                                End If
                                AutoArrangeCount += 1
                            End If

                        End If
                    End If
                End If
            End If
        Next
        If MsgItems.Count > 0 Then
            If AutoArrangeCount > 10 Then
                ' The extra count is an Integer added to a string list; Option Strict Off lets it
                ' convert to text.
                MsgItems.Add(AutoArrangeCount - 10)
            End If

            ' The object number comes from the junction of the last row visited by the loop, which
            ' need not be one of the inconsistent tees.
            MessageManager.addMessage(messageTypeEnum.DetailedTeeAutoOrientationInconsistencies, MsgItems, JctObj(JctIndex).Number, False)

        End If
    End Sub
End Module
