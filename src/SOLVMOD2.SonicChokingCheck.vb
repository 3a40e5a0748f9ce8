' Checks a solved network for sonic choking and queues the resulting messages in
' GlobalDeclarations.MessageManager. It also shows the sonic choking list as an output tab, and
' queues sample multi-value messages. The rest supports the solver: a stagnation-enthalpy
' comparison at two-pipe junctions, a flow-group correction for legs that feed certain junction
' types, a four-field text record of a leg, and a static-to-stagnation pressure conversion. All of
' these read and update shared state: the solver legs in SolveMod and the PipeObj and JctObj
' arrays. DispSonicChokeInfo asks the message manager to fill the list, so it shows whatever
' earlier calls have queued.
Option Strict Off
Option Explicit On

Partial Module SOLVMOD2

    ''' <summary>
    ''' Call with no arguments after a steady-state solution, or with a non-negative CurrentTimeStep
    ''' and its CurrentTime during a transient run; a transient call without a time step returns at
    ''' once. First the legs flag the junction at each choked pipe's outlet, then the junctions add
    ''' their own choked states, and finally one of two reporting branches, chosen by
    ''' CurrentTimeStep, emits the messages.
    ''' </summary>
    Friend Sub CheckSonicChoking(Optional ByVal CurrentTimeStep As Long = -1, Optional ByVal CurrentTime As Single = -1)

        Dim Leg As Integer
        Dim Area As Single
        Dim Pipe As Integer
        Dim JctStart As Integer
        Dim JctStop As Integer
        ' JctStartPipe(j) marks a junction at the outlet of a choked pipe or at a choked control
        ' valve, and PipeNum(j) records that pipe; PipeNum stays 0 when only the control-valve
        ' pass set the flag. Both arrays are indexed from 1 to MaxJctIndex.
        Dim JctStartPipe(GlobalDeclarations.MaxJctIndex) As Boolean
        Dim PipeNum(GlobalDeclarations.MaxJctIndex) As Integer
        ' True when the junction itself is choked at its discharge, as reported by a spray or by a
        ' relief valve of ReliefValveType 3.
        Dim JctTypeSonicChoke(GlobalDeclarations.MaxJctIndex) As Boolean
        Dim j As Integer
        Dim ThisJ As Integer
        Dim SonicArea As Single
        Dim LenWord As String
        Dim ArrayIn As List(Of String)
        Dim SendResults As Boolean = False
        Dim IsTransient As Boolean = GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS
        If IsTransient Then SendResults = True
        ' With a transient run and the default CurrentTimeStep of -1 the routine exits here. So
        ' wherever CurrentTimeStep is negative below, SendResults is False.
        Dim SendMessage As Boolean = (CurrentTimeStep < 0) And SendResults

        If SendMessage Then
            Exit Sub
        End If

        Dim SonicChoke As Boolean = False


        For Leg = 1 To SolveMod.NumSolverLegObjs
            ' Only legs whose ChokeStatus is 2 or higher are examined, and within them only pipes
            ' marked CHOKED_REGULAR.
            If SolveMod.SolverLegObj(Leg).ChokeStatus >= 2 Then
                For Pipe = 1 To SolveMod.SolverLegObj(Leg).NumPipes
                    ThisJ = SolveMod.SolverLegObj(Leg).PipeIndex(Pipe)
                    If GlobalDeclarations.PipeObj(ThisJ).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKED_REGULAR Then
                        SonicChoke = True
                        ' Positive OutputFlowPipe selects the junction at pipe end 2; zero or
                        ' negative flow selects end 1.
                        If GlobalDeclarations.PipeObj(ThisJ).OutputFlowPipe > 0 Then
                            JctStart = GlobalDeclarations.PipeObj(ThisJ).JctIndexAtPipeEnd(2)
                        Else
                            JctStart = GlobalDeclarations.PipeObj(ThisJ).JctIndexAtPipeEnd(1)
                        End If
                        'Set the junction with Sonic Choking at the outlet of the pipe
                        JctStartPipe(JctStart) = True
                        ' If several choked pipes reach the same junction, PipeNum keeps the last
                        ' one recorded.
                        PipeNum(JctStart) = ThisJ
                    End If
                Next Pipe

                'Set the junction at the end of the Leg
                JctStart = SolveMod.SolverLegObj(Leg).LastJctIndex
                ' The message depends on the type code of the leg's last junction. Codes 3, 9 and
                ' 17 name that junction, and for code 9 JctIsFCV chooses between two message
                ' types. Any other type names the leg's first and last pipes and reports against
                ' the first pipe's number.
                If (SolveMod.SolverLegObj(Leg).ChokeStatus = GlobalDeclarations.ChokeParams.SET_FLOW_EXCEEDS_CHOKED_FLOW) Then
                    ArrayIn = New List(Of String)
                    Dim BadJctNum As Integer = -1
                    Dim MsgType As MessageMgr.messageTypeEnum
                    Select Case GlobalDeclarations.JctObj(JctStart).JctType
                        Case 3
                            ArrayIn.Add(GlobalDeclarations.JctObj(JctStart).Number)
                            BadJctNum = GlobalDeclarations.JctObj(JctStart).Number
                            MsgType = MessageMgr.messageTypeEnum.JctSpecifiedFlowOutAboveSonicFlow
                        Case 9
                            ArrayIn.Add(GlobalDeclarations.JctObj(JctStart).Number)
                            BadJctNum = GlobalDeclarations.JctObj(JctStart).Number
                            If JctIsFCV(JctStart) Then
                                MsgType = MessageMgr.messageTypeEnum.JctSpecifiedFlowThroughAboveSonicFlow
                            Else
                                MsgType = MessageMgr.messageTypeEnum.CtrValveRequiredSupplyFlowAboveSonicFlow
                            End If
                        Case 17
                            ArrayIn.Add(GlobalDeclarations.JctObj(JctStart).Number)
                            BadJctNum = GlobalDeclarations.JctObj(JctStart).Number
                            MsgType = MessageMgr.messageTypeEnum.JctSpecifiedFlowThroughAboveSonicFlow
                        Case Else
                            ArrayIn.Add(GlobalDeclarations.PipeObj(SolveMod.SolverLegObj(Leg).PipeIndex(1)).Number)
                            ArrayIn.Add(GlobalDeclarations.PipeObj(SolveMod.SolverLegObj(Leg).LastPipeIndex(False)).Number)
                            BadJctNum = GlobalDeclarations.PipeObj(SolveMod.SolverLegObj(Leg).PipeIndex(1)).Number
                            MsgType = MessageMgr.messageTypeEnum.PipePathFlowAboveSonicFlow
                    End Select
                    ' Transient messages get the current time, formatted with display unit 24 in
                    ' the output time format, as their last entry.
                    If IsTransient Then ArrayIn.Add(CurrentTime & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat))
                    GlobalDeclarations.MessageManager.addMessage(MsgType, ArrayIn, BadJctNum, SendResults)
                End If
                ' A leg that ends at a pressure-type boundary and whose last pipe is
                ' CHOKED_REGULAR gets a downstream-of-shock message. IsSourceJctStagnation
                ' returning True selects the Static message type; False selects the Stag one.
                If (SolveMod.IsJctAPressTypeBoundary(JctStart) = True) And (GlobalDeclarations.PipeObj(SolveMod.SolverLegObj(Leg).LastPipeIndex(False)).ChokeStatus = GlobalDeclarations.ChokeParams.CHOKED_REGULAR) Then
                    ArrayIn = New List(Of String)
                    ArrayIn.Add(GlobalDeclarations.JctObj(JctStart).Number)
                    If IsTransient Then ArrayIn.Add(CurrentTime & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat))
                    If IsSourceJctStagnation(JctStart) Then
                        GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.DownStreamOfShockStatic, ArrayIn, GlobalDeclarations.JctObj(JctStart).Number, SendResults)
                    Else
                        GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.DownStreamOfShockStag, ArrayIn, GlobalDeclarations.JctObj(JctStart).Number, SendResults)
                    End If
                End If
            End If
        Next Leg

        'checking chokeside
        'set jcttypesonicchoke true if the Junction is a spray or a relief valve choked at its outlet
        'if it is true means there is a misrepresented chokeside
        For j = 1 To GlobalDeclarations.MaxJctIndex
            JctTypeSonicChoke(j) = False
            ' Sprays count only when they have more than one open leg; JctTypeSonicChoke then
            ' copies the spray's IsChoked flag.
            If GlobalDeclarations.JctObj(j).JctType = JunctionTypeEnum.SPRAY And GlobalDeclarations.JctObj(j).NumOpenLegsAtJct > 1 Then
                JctTypeSonicChoke(j) = GlobalDeclarations.JctObj(j).JSpray.IsChoked
                If JctTypeSonicChoke(j) = True Then SonicChoke = True
            End If

            ' This runs after the spray test, so for a junction that meets both conditions the
            ' relief valve's IsChoked result is the one kept.
            If SolveMod.ReliefValveType(j) = 3 And GlobalDeclarations.JctObj(j).NumOpenLegsAtJct > 1 Then
                JctTypeSonicChoke(j) = GlobalDeclarations.JctObj(j).JReliefValve.IsChoked
                If JctTypeSonicChoke(j) = True Then SonicChoke = True
            End If
            ' Pressure-known junctions with a nonzero first outlet K that report StaticKChoked
            ' raise two messages at once. Both share one argument list and pass False to
            ' addMessage in either run type.
            If GlobalDeclarations.JctObj(j).JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
                If GlobalDeclarations.JctObj(j).JPresKnown.K_Out(1) <> 0 Then
                    'Check for sonic choking where static pressure is known.
                    If GlobalDeclarations.JctObj(j).JPresKnown.StaticKChoked Then
                        SonicChoke = True
                        ArrayIn = New List(Of String)
                        ArrayIn.Add(GlobalDeclarations.JctObj(j).NumberAndName(True, 1, False))
                        If IsTransient Then ArrayIn.Add(CurrentTime & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat))
                        GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.DownStreamOfShockStagSonicChoke, ArrayIn, GlobalDeclarations.JctObj(j).Number, False)
                        GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SCTabSonicChokingAtJct, ArrayIn, GlobalDeclarations.JctObj(j).Number, False)
                    End If
                End If
            End If

            ' CheckSonicChokingControlValve reports through ChokeState. A choked valve is flagged
            ' in JctStartPipe like a choked pipe outlet, but no pipe is stored in PipeNum for it.
            If GlobalDeclarations.JctObj(j).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                Dim ChokeState As Boolean = False
                CheckSonicChokingControlValve(j, ChokeState)
                If ChokeState Then
                    SonicChoke = True
                    JctStartPipe(j) = True
                End If
            End If
        Next

        ' Transient time steps report in junction index order. Steady-state calls take the else
        ' branch, which walks rows through JctIndexFromRow and emits the SCTab message variants.
        If CurrentTimeStep >= 0 Then
            'Display what happens to both parts of the jct, pipe lost to existing choking and downstream jct lost to new shock wave.
            For j = 1 To GlobalDeclarations.MaxJctIndex
                ThisJ = j
                ' A junction choked at its own discharge that also sits at a choked outlet gets
                ' two messages: one naming the pipe and the junction, then one naming the junction
                ' alone. The If at the second message always passes inside this block.
                If JctTypeSonicChoke(ThisJ) Then
                    If JctStartPipe(ThisJ) Then
                        ArrayIn = New List(Of String)
                        ArrayIn.Add(GlobalDeclarations.PipeObj(PipeNum(ThisJ)).NumberAndName(False, 1, False))
                        ArrayIn.Add(GlobalDeclarations.JctObj(ThisJ).NumberAndName(False, 1, False))
                        If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                            ArrayIn.Add(CurrentTime & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat))
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SonicChokingAtJctDischarge, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, True)
                        Else
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SonicChokingAtJctDischarge, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, False)
                        End If
                    End If
                    If JctTypeSonicChoke(ThisJ) = True Then
                        ArrayIn = New List(Of String)
                        ArrayIn.Add(GlobalDeclarations.JctObj(ThisJ).NumberAndName(False, 1, False))
                        If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                            ArrayIn.Add(CurrentTime & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat))
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SonicChokingAtJctDischarge, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, True)
                        Else
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SonicChokingAtJctDischarge, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, False)
                        End If
                    End If
                Else
                    ' A junction flagged only through JctStartPipe gets a single SonicChokingAtJct
                    ' message.
                    If JctStartPipe(ThisJ) Then
                        ArrayIn = New List(Of String)
                        ArrayIn.Add(GlobalDeclarations.JctObj(ThisJ).NumberAndName(False, 1, False))
                        If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then
                            ArrayIn.Add(CurrentTime & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat))
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SonicChokingAtJct, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, True)
                        Else
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SonicChokingAtJct, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, False)
                        End If
                    End If
                End If
            Next j

        Else
            ' SendResults is False in this branch, so the test reduces to SonicChoke, and nothing
            ' is listed when no choking was found.
            If SonicChoke And (Not SendResults) Then
                For j = 1 To GlobalDeclarations.MaxJctIndex
                    ThisJ = JctIndexFromRow(j)
                    If JctTypeSonicChoke(ThisJ) Then
                        ' Requiring PipeNum(ThisJ) > 0 skips the pipe message for junctions
                        ' flagged only by the control-valve pass, which store no pipe.
                        If JctStartPipe(ThisJ) And (PipeNum(ThisJ) > 0) Then
                            ArrayIn = New List(Of String)
                            ArrayIn.Add(GlobalDeclarations.PipeObj(PipeNum(ThisJ)).Number)
                            ArrayIn.Add(GlobalDeclarations.JctObj(ThisJ).NumberAndName(True, 1, False))
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SCTabSonicChokingAtPipeConnectToJct, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, False)
                        End If
                        If JctTypeSonicChoke(ThisJ) = True Then
                            ArrayIn = New List(Of String)
                            ArrayIn.Add(GlobalDeclarations.JctObj(ThisJ).NumberAndName(True, 1, False))
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SCTabSonicChokingAtJctDischarge, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, False)
                        End If
                    Else
                        If JctStartPipe(ThisJ) Then
                            ArrayIn = New List(Of String)
                            ArrayIn.Add(GlobalDeclarations.JctObj(ThisJ).NumberAndName(True, 1, False))
                            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.SCTabSonicChokingAtJct, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, False)
                        End If
                    End If
                Next
            End If

            'check if sonic choking eliminate the io junction
            For j = 1 To GlobalDeclarations.MaxJctIndex
                ThisJ = JctIndexFromRow(j)
                ' SonicArea starts at 1.0E+30 and is replaced only when the junction has flow-area
                ' units and no restricted-area units, so the comparison below can fire only in
                ' that case.
                SonicArea = 1.0E+30F
                Select Case GlobalDeclarations.JctObj(ThisJ).JctType
                    Case 12 'Orifice
                        With GlobalDeclarations.JctObj(ThisJ).JOrifice
                            If Not UnitsExist(.RestrictedAreaUnits) And UnitsExist(.FlowAreaUnits) Then SonicArea = .FlowAreaSolver
                            Area = FindSonicAreaForOutput(ThisJ, -1.0E+30F)
                        End With
                    Case 13 'Venturi
                        With GlobalDeclarations.JctObj(ThisJ).JVenturi
                            ' Venturi and relief-valve flow areas are converted with
                            ' Convert_To_Feet_Squared, while the orifice and screen use
                            ' FlowAreaSolver directly.
                            If Not UnitsExist(.RestrictedAreaUnits) And UnitsExist(.FlowAreaUnits) Then SonicArea = .FlowArea * Convert_To_Feet_Squared(.FlowAreaUnits)
                            Area = FindSonicAreaForOutput(ThisJ, -1.0E+30F)
                        End With
                    Case 14 'Screen
                        With GlobalDeclarations.JctObj(ThisJ).JScreen
                            If Not UnitsExist(.RestrictedAreaUnits) And UnitsExist(.FlowAreaUnits) Then SonicArea = .FlowAreaSolver
                            Area = FindSonicAreaForOutput(ThisJ, -1.0E+30F)
                        End With
                    Case 15
                    ' An I/O Junction cannot eliminate itself.
                    Case 16 'Spray
                        With GlobalDeclarations.JctObj(ThisJ).JSpray
                            ' For sprays only LossType 0 is checked, and the spray's FlowOut is
                            ' passed in place of -1.0E+30.
                            If GlobalDeclarations.JctObj(ThisJ).JSpray.LossType = 0 Then
                                If Not UnitsExist(.RestrictedAreaUnits) And UnitsExist(.FlowAreaUnits) Then
                                    SonicArea = .CdASolver
                                    Area = FindSonicAreaForOutput(ThisJ, .FlowOut)
                                End If
                            End If
                        End With
                    Case 21 'Relief valve
                        With GlobalDeclarations.JctObj(ThisJ).JReliefValve
                            ' Relief valves of ReliefValveType 3 are skipped here; the
                            ' choked-discharge pass above covers that type.
                            If ReliefValveType(ThisJ) <> 3 Then
                                If Not UnitsExist(.RestrictedAreaUnits) And UnitsExist(.FlowAreaUnits) Then SonicArea = .FlowArea * Convert_To_Feet_Squared(.FlowAreaUnits)
                                Area = FindSonicAreaForOutput(ThisJ, -1.0E+30F)
                            End If
                        End With
                End Select
                ' Example: a flow area of 0.01 with a sonic area of 0.02 gives 0.02 > 0.01, so a
                ' message is queued. Without flow-area units, 0.02 is never above 1.0E+30.
                If Area > SonicArea Then
                    ArrayIn = New List(Of String)
                    ArrayIn.Add(GlobalDeclarations.JctObj(ThisJ).Number)
                    If SendResults Then ArrayIn.Add(CurrentTime & " " & GetCustomDisplayUnit(24, ComponentData.OutputData.TimeFormat))
                    GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.JctIgnoredSonicChoking, ArrayIn, GlobalDeclarations.JctObj(ThisJ).Number, SendResults)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills the sonic choking list box from the message manager. Only when the list ends up with
    ''' at least one item is it wrapped in a new tab page, titled with the localized "Sonic Choking"
    ''' string, and added to the general output tab control.
    ''' </summary>
    Friend Sub DispSonicChokeInfo()
        Dim NewTab As RENVEVIATabPage
        ' Clearing first leaves the list holding only what displaySonicChoking adds now.
        FORMOutput.LST_SonicChoking.Items.Clear()
        GlobalDeclarations.MessageManager.displaySonicChoking(FORMOutput.LST_SonicChoking)
        If FORMOutput.LST_SonicChoking.Items.Count > 0 Then
            NewTab = New RENVEVIATabPage
            With NewTab
                .Name = "Sonic Choking"
                .Text = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Sonic Choking", "", "", "", "", "", "")
                .Tag = "Sonic Choking"
                .Controls.Add(FORMOutput.LST_SonicChoking)
                .BackColor = System.Drawing.SystemColors.Control
            End With
            ' Docking to Fill makes the list occupy the whole tab page.
            FORMOutput.LST_SonicChoking.Dock = System.Windows.Forms.DockStyle.Fill
            FORMOutput.TAB_GeneralOutput.TabPages.Add(NewTab)
        End If
    End Sub

    ''' <summary>
    ''' Queues sample messages with -1 as the item number and False as the final flag. It sends
    ''' three one-value messages, then five rows of six values each, to exercise multi-value lines
    ''' in the message manager.
    ''' </summary>
    Friend Sub dbgTestMMMulitLine()

        'Write test code to add a messsage with multiline variable to the messagemanager
        Dim tempFloat As Single = 33
        Dim ArrayIn As List(Of String)
        ArrayIn = New List(Of String)
        ArrayIn.Add(tempFloat.ToString)
        GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.PFANumMaxPeakExceeded, ArrayIn, -1, False)
        tempFloat = 44
        ArrayIn = New List(Of String)
        ArrayIn.Add(tempFloat.ToString)
        GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.PSNumItems, ArrayIn, -1, False)
        tempFloat = 10
        ArrayIn = New List(Of String)
        ArrayIn.Add(tempFloat.ToString)
        GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.PSMostSevere, ArrayIn, -1, False)
        Dim k As Integer

        ' For k = 1 a row holds 1 and 101, then 1.123, 1.234, 1.345 and 1.456, each passed through
        ' FormatNum with arguments 3 and 0.
        For k = 1 To 5

            tempFloat = k
            ArrayIn = New List(Of String)
            ArrayIn.Add(tempFloat.ToString)
            tempFloat = k + 100
            ArrayIn.Add(tempFloat.ToString)
            tempFloat = CSng(k + 0.123)

            ArrayIn.Add(CommonNumbers.FormatNum(tempFloat.ToString, 3, 0))
            tempFloat = CSng(k + 0.234)
            ArrayIn.Add(CommonNumbers.FormatNum(tempFloat.ToString, 3, 0))
            tempFloat = CSng(k + 0.345)
            ArrayIn.Add(CommonNumbers.FormatNum(tempFloat.ToString, 3, 0))
            tempFloat = CSng(k + 0.456)
            ArrayIn.Add(CommonNumbers.FormatNum(tempFloat.ToString, 3, 0))
            GlobalDeclarations.MessageManager.addMessage(MessageMgr.messageTypeEnum.PSItemsPSI, ArrayIn, -1, False)
        Next k

    End Sub

    ''' <summary>
    ''' Returns False only when both pipes at the junction are usable and their stagnation
    ''' enthalpies at the junction ends fail NearRealNumbers with tolerance argument 0.999. Every
    ''' skip condition returns True, so True means nothing to report.
    ''' </summary>
    Friend Function CheckSameEnthalpyInOutPipes(ByRef JctIndex As Integer, ByRef IgnoreOutFlowGroupType As Boolean) As Boolean
    Dim ThisJct As JunctionCommon
    Dim Pipe1 As Integer
    Dim Pipe2 As Integer
    Dim Leg As Integer
    Dim EndOfPipeWithJunction1 As Integer
    Dim EndOfPipeWithJunction2 As Integer
    Dim Pipe1Ptr As Pipe_Cls
    Dim Pipe2Ptr As Pipe_Cls


    ' In EXE_Mode any runtime error is passed over and execution continues with the next
    ' statement.
    If EXE_Mode Then On Error Resume Next

    'do not check closed or special condition junctions, or when all pipes are isothermal
    If Not JctObj(JctIndex).JctClosedBy = "" Or JctObj(JctIndex).SpecialCondition = 1 Or SolveMod.AllPipesIsothermal Then
        CheckSameEnthalpyInOutPipes = True
        Exit Function
    End If

    ' Both pipes are looked up by tag from the junction's first two pipe numbers; a result of 0
    ' means no pipe was found, and the check is skipped.
    Pipe1 = Workspace_Mod.PipeIndexFromTag(JctObj(JctIndex).PipeNumber(1))
    Pipe2 = Workspace_Mod.PipeIndexFromTag(JctObj(JctIndex).PipeNumber(2))

    If Pipe1 = 0 Or Pipe2 = 0 Then
        CheckSameEnthalpyInOutPipes = True
        Exit Function
    End If

    'do not check if either pipe is closed
    If Not PipeObj(Pipe1).PipeClosedBy = "" Or Not PipeObj(Pipe2).PipeClosedBy = "" Then
        CheckSameEnthalpyInOutPipes = True
        Exit Function
    End If

    ThisJct = JctObj(JctIndex)

    'don't check this condition if outflow legs not significant
    If IgnoreOutFlowGroupType = True Then
        ' When IgnoreOutFlowGroupType is True, the junction is skipped if either pipe's leg is in
        ' the outflow group.
        Leg = PipeObj(Pipe1).PipeInWhichLeg
        If SolverLegObj(Leg).FlowGroup = SolverLegObject.leggroupEnum.leggroupOutflow Then
            CheckSameEnthalpyInOutPipes = True
            Exit Function
        End If
        Leg = PipeObj(Pipe2).PipeInWhichLeg
        If SolverLegObj(Leg).FlowGroup = SolverLegObject.leggroupEnum.leggroupOutflow Then
            CheckSameEnthalpyInOutPipes = True
            Exit Function
        End If
    End If


    ' FindPipeEndpoint gives which end of each pipe touches this junction; those ends select the
    ' OutputEnthalpyStag entries compared below.
    EndOfPipeWithJunction1 = SolveMod.FindPipeEndpoint(Pipe1, JctIndex)
    EndOfPipeWithJunction2 = SolveMod.FindPipeEndpoint(Pipe2, JctIndex)

    ' Tanks and pressure-known junctions are skipped when their specific type does not balance
    ' energy, or when both pipes meet the junction at the same end number, for example end 2 of
    ' both.
    If ThisJct.JctType = JunctionTypeEnum.TANK Or ThisJct.JctType = JunctionTypeEnum.PRESSURE_KNOWN Then

        If ThisJct.SpecificJunctionType.BalanceEnergy() = False Then
            CheckSameEnthalpyInOutPipes = True
            Exit Function
        End If

        'Don't check it if both pipes are connected to the I/O
        If EndOfPipeWithJunction1 = EndOfPipeWithJunction2 Then
            CheckSameEnthalpyInOutPipes = True
            Exit Function
        End If
    End If

    ' Only the first pipe's leg is used for the choke-status test below.
    Leg = PipeObj(Pipe1).PipeInWhichLeg

    'Don't check it if one pipe is isothermal.
    'the outflow temperatures are undefined (set to -273.1 degrees)
    If PipeObj(Pipe1).HeatTransferModel = HT.Isothermal Or PipeObj(Pipe2).HeatTransferModel = HT.Isothermal Then
        CheckSameEnthalpyInOutPipes = True
        Exit Function
    End If

    'The enthalpies will not be the same if the pipe is choking in the leg.
    'A shock wave may be present inside the pipe in this leg.
    If (SolverLegObj(Leg).ChokeStatus = GlobalDeclarations.ChokeParams.SET_FLOW_EXCEEDS_CHOKED_FLOW) Then
        CheckSameEnthalpyInOutPipes = True
        Exit Function
    End If

    Pipe1Ptr = PipeObj(Pipe1)
    Pipe2Ptr = PipeObj(Pipe2)

    If CommonNumbers.NearRealNumbers(Pipe1Ptr.OutputEnthalpyStag(EndOfPipeWithJunction1), Pipe2Ptr.OutputEnthalpyStag(EndOfPipeWithJunction2), 0.999) Then
        'Same enthalpies
        CheckSameEnthalpyInOutPipes = True
        Exit Function
    End If

    CheckSameEnthalpyInOutPipes = False


End Function
''' <summary>
''' Handles junctions of type code 3, and of code 9 when JctIsPSV or JctIsFCV is true; PRVs are
''' skipped. For code 3 it takes LegsAtJct(1), for code 9 LegsAtJct(2). If that leg is in the inflow
''' group, FindRefPressureAndSetFlowGroup is started from it. In EXE_Mode runtime errors are passed
''' over.
''' </summary>
Friend Sub CheckFlowGroupsForPressures()
    'Although this routine was to find a boundary that had a known
    'pressure, it simply finds those legs that deliver flow TO a valve or
    'pump.
    Dim ThisJIndex As Integer
    Dim LegIndex As Integer
    Dim OK As Boolean

    If EXE_Mode Then On Error Resume Next

    For ThisJIndex = 1 To GlobalDeclarations.MaxJctIndex
        LegIndex = 0
        Select Case JctObj(ThisJIndex).JctType
            Case 3
                LegIndex = JctObj(ThisJIndex).LegsAtJct(1)
            Case 9
                If SolveMod.JctIsPRV(ThisJIndex) Then
                Else
                    If SolveMod.JctIsPSV(ThisJIndex) Then
                        LegIndex = JctObj(ThisJIndex).LegsAtJct(2)
                    Else
                        If JctIsFCV(ThisJIndex) Then LegIndex = JctObj(ThisJIndex).LegsAtJct(2)
                    End If
                End If
        End Select
        'Only inflowing legs into a valve or pump are checked
        If LegIndex > 0 Then
            If Not SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupInflow Then LegIndex = 0
            If LegIndex > 0 Then
                ' A new zeroed LegUsedList is allocated for each starting leg, sized so that
                ' indices 1 through NumSolverLegObjs are valid.
                Dim LegUsedList(SolveMod.NumSolverLegObjs) As Integer
                OK = FindRefPressureAndSetFlowGroup(LegUsedList, LegIndex, ThisJIndex)
                If OK Then
                    ' The leg was in the inflow group before the call, so an outflow value here
                    ' was set by FindRefPressureAndSetFlowGroup; on success the starting leg is
                    ' put back to inflow.
                    If SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupOutflow Then
                        SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupInflow
                    End If
                End If
            End If
        End If
    Next
End Sub

''' <summary>
''' Writes one leg's FlowLeg, RLeg, ChokeStatus and RLegChoke into LocalSB as four comma-separated
''' fields, each passed through CStr and then CDecimalWrite. An index outside 1 to NumSolverLegObjs
''' returns before the clear, leaving LocalSB's previous contents in place.
''' </summary>
Friend Sub ArchiveLegData(ByRef LegIndex As Integer, ByVal LocalSB As System.Text.StringBuilder)

    If LegIndex < 1 Or LegIndex > SolveMod.NumSolverLegObjs Then Exit Sub

    Dim ThisLeg As SolverLegObject
    ' Clearing first leaves LocalSB holding only this leg's record after the call.
    LocalSB.Clear()

    ThisLeg = SolveMod.SolverLegObj(LegIndex)

    LocalSB.Append(CommonNumbers.CDecimalWrite(CStr(ThisLeg.FlowLeg)))
    LocalSB.Append("," & CommonNumbers.CDecimalWrite(CStr(ThisLeg.RLeg)))
    LocalSB.Append("," & CommonNumbers.CDecimalWrite(CStr(ThisLeg.ChokeStatus)))
    LocalSB.Append("," & CommonNumbers.CDecimalWrite(CStr(ThisLeg.RLegChoke)))

    ThisLeg = Nothing


End Sub


''' <summary>
''' Uses gamma k and Mach number M from the given end of the given pipe in the isentropic relations.
''' Pressure follows P0 = P·(1+(k−1)/2·M²)^(k/(k−1)); for pressure-known junctions only, temperature
''' follows T0 = T·(1+(k−1)/2·M²). The first matching case among pressure-known, PSV and
''' suction-control-pressure pump is used, and only when its stagnation flag equals 1.
''' </summary>
Private Sub AdjustKnownStaticPo_Jct(ByRef JctIndex As Integer, ByRef Pipe As Integer, ByRef EndPoint As Integer)
    'Converts a known static pressure at the junction to stagnation conditions


    Dim ThisJunction As JunctionCommon
    Dim k As Double


    ThisJunction = JctObj(JctIndex)

    If ThisJunction.JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
        If ThisJunction.JPresKnown.Stagnation = 1 Then
            k = PipeObj(Pipe).OutputGamma(EndPoint)
            ' Example: k = 1.4 and M = 0.5 give 1 + 0.2·0.25 = 1.05, and 1.05^3.5 ≈ 1.186, so a
            ' static 100 becomes about 118.6. The exponent k/(k−1) is finite only when k differs
            ' from 1.
            ThisJunction.OutputPressureStag = ThisJunction.OutputPressureStatic * (1 + (k - 1) / 2 * PipeObj(Pipe).OutputMachNumber(EndPoint) ^ 2) ^ (k / (k - 1))
            ThisJunction.OutputTemperatureStag = ThisJunction.OutputTemperatureStatic * (1 + (k - 1) / 2 * PipeObj(Pipe).OutputMachNumber(EndPoint) ^ 2)
        End If

    ElseIf JctIsPSV(JctIndex) Then
        If ThisJunction.JControlValve.Stagnation = 1 Then
            k = PipeObj(Pipe).OutputGamma(EndPoint)
            ' For a PSV the set pressure PrSet is taken as the static value; the stagnation
            ' temperature is not computed.
            ThisJunction.OutputPressureStag = ThisJunction.JControlValve.PrSet * (1 + (k - 1) / 2 * PipeObj(Pipe).OutputMachNumber(EndPoint) ^ 2) ^ (k / (k - 1))
        End If

    ElseIf JctIsControlSuctionPressurePump(JctIndex) Then  'This condition always true for suction control pressure pump.
        If ThisJunction.JPump.ControlPressureStagnation = 1 Then
            k = PipeObj(Pipe).OutputGamma(EndPoint)
            ' For the pump, element 0 of PumpControlPressure is taken as the static value; the
            ' stagnation temperature is not computed.
            ThisJunction.OutputPressureStag = ThisJunction.JPump.PumpControlPressure(0) * (1 + (k - 1) / 2 * PipeObj(Pipe).OutputMachNumber(EndPoint) ^ 2) ^ (k / (k - 1))
        End If
    End If

    ThisJunction = Nothing

End Sub

End Module
