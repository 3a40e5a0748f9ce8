''' <summary>
''' Keeps the program-wide lists of simple and multi-condition transient events, and the helpers
''' that copy, describe, check and prepare them for the solver. A multi-condition event lists its
''' members as string IDs: an ID starting with "M" names another multi-condition event, and any
''' other ID is looked up in the simple list, so several methods walk this tree recursively with a
''' depth cap. CheckMultiEventsConsistent must run SetupMultiEventsForSolver first, because that
''' step writes the resolved pipe or junction indices and the base-unit solver values into each
''' simple event in place, and the checks read those indices. The checks collect missing-object
''' messages into a two-level dictionary (message text, then junction label) and show them in a
''' dialog. GenerateTransientEventString and GetMultiConditionEventInfo turn the same data into
''' readable text.
''' </summary>
Module TransientEventMod
    ''' <summary>
    ''' Shared list of simple events keyed by event ID. SetupMultiEventsForSolver changes the Data
    ''' of the events held here, so anything that reads indices or solver values later sees those
    ''' changes.
    ''' </summary>
    Friend TransientEventSimpleList As New TransientEventSimpleCollection
    ''' <summary>
    ''' Shared list of multi-condition events. Lookups here build the key as "M" plus the number
    ''' formatted with "000", so number 7 is found under "M007" and 1234 under "M1234".
    ''' </summary>
    Friend TransientEventMultiConditionList As New TransientEventMultiConditionCollection

    ' Transient initiation (AbsoluteTime): 0 start time, 1 single event, 2 dual cyclic events,
    ' 3 dual sequential events, as the junction windows store it.
    Friend Const TRANS_INIT_TIME As Integer = 0
    Friend Const TRANS_INIT_SINGLE_EVENT As Integer = 1
    ''' <summary>
    ''' CheckMultiEventsConsistent checks a junction's second event slot only when AbsoluteTime is
    ''' below this value, so it checks slot 1 only for the start-time and single-event modes.
    ''' </summary>
    Friend Const TRANS_INIT_CYCLIC_DUAL As Integer = 2
    Friend Const TRANS_INIT_SEQUENTIAL_DUAL As Integer = 3

    ''' <summary>
    ''' Empties the target first, then adds a new event built from each source event's BuildData
    ''' under the same EventID. If the same collection is passed as source and target, the Clear
    ''' leaves it empty and nothing is copied. The result is always True.
    ''' </summary>
    Public Function CopySimpleEvents(Source As TransientEventSimpleCollection, target As TransientEventSimpleCollection)
        target.Clear()
        For Each CEvent In Source.Values
            target.Add(CEvent.EventID, New TransientEventSimple(CEvent.BuildData))
        Next
        Return True
    End Function
    ''' <summary>
    ''' Same clear-then-rebuild pattern as CopySimpleEvents, for multi-condition events. It also
    ''' always returns True.
    ''' </summary>
    Public Function CopyMultiConditionEvents(Source As TransientEventMultiConditionCollection, target As TransientEventMultiConditionCollection)
        target.Clear()
        For Each CEvent In Source.Values
            target.Add(CEvent.EventID, New TransientEventMultiCondition(CEvent.BuildData))
        Next
        Return True
    End Function
    ''' <summary>
    ''' Builds a multi-line description: the event name, then for each member an optional operator
    ''' line and an indented member line. Members are looked up only in the two collections passed
    ''' in, not in the module-level lists. Nested multi-condition members are expanded by recursion
    ''' with indent + 1. Missing members print "Event Deleted", and IDs with no number print "No
    ''' Event Selected".
    ''' </summary>
    Public Function GetMultiConditionEventInfo(CEvent As TransientEventMultiCondition, indent As Integer,
                                               TransientEventSimpleListLocal As TransientEventSimpleCollection,
                                               TransientEventMultiConditionListLocal As TransientEventMultiConditionCollection) As String
        ' Padding grows with depth. With indent 1, ind is 3, so operator lines get 3 spaces and
        ' member lines get 6. With indent 2, ind is 6, so operator lines get 9 spaces (ind + 3)
        ' and member lines get 12.
        Dim ind As Integer = indent * 3
        Dim EventString As String = ""
        EventString = CEvent.Name & Chr(21) & vbNewLine
        Dim EventCount As Integer = 0
        For Each strEventID In CEvent.Events
            ' A blank member ID is rewritten to "M0", so the numeric test below reports it as not
            ' selected, and Substring(1) always has a character to start from.
            If strEventID.Trim = "" Then strEventID = "M0"
            Dim strEventIDSaved As String = strEventID
            ' One operator applies to the whole event, not to each member. Every "OP" is removed
            ' from the upper-cased enum name, so the comparisons below see the bare keyword.
            Dim strOper As String = CEvent.Oper.ToString.ToUpper.Replace("OP", "")
            ' For NOT, the first member is preceded by "NOT" and every later member by "AND NOT".
            ' For AND and OR, no line goes before the first member. Any other operator name is
            ' printed before every member.
            If strOper = "NOT" Then
                If EventCount > 0 Then
                    strOper = "AND NOT"
                End If
            ElseIf strOper = "AND" Or strOper = "OR" Then
                If EventCount = 0 Then
                    strOper = ""
                End If
            End If
            If strOper <> "" Then
                ' At the top level (indent 1) operator lines are padded by ind. Deeper levels get
                ' 3 extra spaces so the operator sits under the parent's member column.
                If indent = 1 Then
                    EventString &= "".PadLeft(ind) & strOper & vbNewLine
                Else
                    EventString &= "".PadLeft(ind + 3) & strOper & vbNewLine
                End If
            End If
            ' Val reads the digits after the first character. "M0", a one-character ID (empty
            ' remainder) or a non-numeric remainder all give 0 and are shown as unselected.
            If Val(strEventIDSaved.Substring(1)) < 1 Then
                EventString &= "".PadLeft(ind * 2) & "No Event Selected" & vbNewLine
            Else
                ' Nested events are expanded only while indent is below 3. At deeper levels only
                ' the nested event's name is printed, which bounds the recursion even if events
                ' refer to each other in a cycle.
                If strEventID.StartsWith("M") Then
                    If indent < 3 Then
                        If TransientEventMultiConditionListLocal.ContainsKey(strEventIDSaved) Then
                            ' The nested text begins right after this padding. Its first line (the
                            ' nested name) shares this line, and its own member lines carry their
                            ' own deeper padding and trailing newlines.
                            EventString &= "".PadLeft(ind * 2) & GetMultiConditionEventInfo(TransientEventMultiConditionListLocal(strEventIDSaved), indent + 1, TransientEventSimpleListLocal, TransientEventMultiConditionListLocal)
                        Else
                            EventString &= "".PadLeft(ind * 2) & "Event Deleted" & vbNewLine
                        End If
                    Else
                        If TransientEventMultiConditionListLocal.ContainsKey(strEventIDSaved) Then
                            EventString &= "".PadLeft(ind * 2) & TransientEventMultiConditionListLocal(strEventIDSaved).Name & vbNewLine
                        Else
                            EventString &= "".PadLeft(ind * 2) & "Event Deleted" & vbNewLine
                        End If
                    End If
                Else
                    ' Any non-blank ID that does not start with "M" is treated as a simple event
                    ' and described with its GenerateString text.
                    If TransientEventSimpleListLocal.ContainsKey(strEventIDSaved) Then
                        EventString &= "".PadLeft(ind * 2) & TransientEventSimpleListLocal(strEventIDSaved).GenerateString & vbNewLine
                    Else
                        EventString &= "".PadLeft(ind * 2) & "Event Deleted" & vbNewLine
                    End If
                End If
            End If
            ' Deleted and unselected members are counted too, so operator placement depends only
            ' on a member's position in the list.
            EventCount += 1
        Next
        Return EventString
    End Function
    ''' <summary>
    ''' Records one error message against one junction label. The inner dictionary uses the label as
    ''' both key and value and acts as a set. The same message for the same junction is ignored, so
    ''' each junction appears once under each message.
    ''' </summary>
    Public Sub AddEventJctError(EventInfo As String, JunctionInfo As String, ByRef EventJctErrors As Dictionary(Of String, Dictionary(Of String, String)))
        If EventJctErrors.ContainsKey(EventInfo) Then
            If EventJctErrors(EventInfo).ContainsKey(JunctionInfo) Then
                'Do nothing
            Else
                EventJctErrors(EventInfo).Add(JunctionInfo, JunctionInfo)
            End If
        Else
            Dim NewEvntJntError As New Dictionary(Of String, String)
            NewEvntJntError.Add(JunctionInfo, JunctionInfo)
            EventJctErrors.Add(EventInfo, NewEvntJntError)
        End If
    End Sub
    ''' <summary>
    ''' Checks one multi-condition event, found by number, against the current model and adds any
    ''' missing pipe or junction to EventJctErrors. It returns False when the event is not in the
    ''' list, when a simple member is missing, or when a nested check returns False; otherwise it
    ''' returns True, even if missing-object errors were recorded. Nested events are followed only
    ''' while Level is below 6, and deeper members are skipped without checking.
    ''' </summary>
    Public Function CheckMultiEventConsistent(jct As JunctionCommon, MultiConditionalEventID As Integer, Level As Integer, ByRef EventJctErrors As Dictionary(Of String, Dictionary(Of String, String))) As Boolean
        'Do nothing if the event specified not found in the list.  Events are removed from others as being deleted.
        Dim MultiEvnt As TransientEventMultiCondition
        ' The key is rebuilt from the number, e.g. 12 becomes "M012". An unknown number returns
        ' False without recording anything.
        If TransientEventMultiConditionList.ContainsKey("M" & Format(MultiConditionalEventID, "000")) Then
            MultiEvnt = TransientEventMultiConditionList("M" & Format(MultiConditionalEventID, "000"))
        Else
            Return False
        End If
        ' Both strings are reassigned for every simple member, so each message names the event and
        ' member it came from.
        Dim ErrorString As String = ""
        Dim JuncString As String = ""

        For Each EventID In MultiEvnt.Events
            If EventID.StartsWith("M") Then
                If Level < 6 Then
                    ' A False result from a nested event returns at once. The remaining members of
                    ' this event, and of every enclosing event, are then not checked, so their
                    ' errors are not collected in this pass.
                    If CheckMultiEventConsistent(jct, Val(EventID.Replace("M", "")), Level + 1, EventJctErrors) = False Then Return False
                End If
            Else
                Dim SimpleEvnt As TransientEventSimple
                If TransientEventSimpleList.ContainsKey(EventID) Then
                    SimpleEvnt = TransientEventSimpleList(EventID)
                    ErrorString = "Multi-condition Event <" & MultiEvnt.Name & "> " & vbNewLine & "     Simple Event <" & SimpleEvnt.Name & "> Error --> "
                    ' Junction label of the form "<type text> J<number> (<name>)". This label is
                    ' the inner key that groups the junctions under each message.
                    JuncString = JunctionTypeText(jct.JctType) & " J" & jct.Number & " (" & jct.Name & ") "
                Else
                    ErrorString = "Multi-condition Event <" & MultiEvnt.Name & "> " & vbNewLine & "     Simple Event <" & EventID & "> Error --> "
                    JuncString = JunctionTypeText(jct.JctType) & " J" & jct.Number & " (" & jct.Name & ") "
                    ' A member ID with no matching simple event is reported with the raw ID
                    ' instead of a name, and the check ends with False.
                    AddEventJctError(ErrorString & " Simple Event does not exist",
                                            JuncString, EventJctErrors)
                    Return False
                End If

                ' These checks read the object indices written by SetupMultiEventsForSolver; an
                ' index of 0 or less means the tag did not resolve. Any exception inside is
                ' discarded, so that member simply adds no error.
                With SimpleEvnt.Data
                    Try
                        Select Case .EventParameter
                            ' A Case with no body does nothing (VB cases do not fall through).
                            ' Parameters such as time, volume flow, velocity, HGL and EGL are
                            ' therefore never checked here.
                            Case eventEnum.eventTime
                            Case eventEnum.eventTimeDiff
                            ' For pipe-measured parameters, an unresolved first object is reported
                            ' as a missing pipe.
                            Case eventEnum.eventStaticPressure
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventStagPressure
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventMassFlow
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventVolFlow
                            Case eventEnum.eventVelocity
                            Case eventEnum.eventHGL
                            Case eventEnum.eventEGL
                            ' For junction-state parameters, an unresolved first object is
                            ' reported as a missing junction.
                            Case eventEnum.eventPumpSpeed
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventCheckValve
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventReliefValve
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventControlValve
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            ' Here the first object is a junction. Both of its PipeIndex(1) and
                            ' PipeIndex(2) must be above 0. If either is missing, a pipe message
                            ' naming the first object is added; if the junction itself is
                            ' unresolved, a junction message is added instead.
                            Case eventEnum.eventJctDiffPress
                                If .EventFirstObjectIndex > 0 Then
                                    ' JctObj is indexed only after the index is known to be
                                    ' positive, so an unresolved junction cannot cause an
                                    ' out-of-range read here.
                                    If JctObj(.EventFirstObjectIndex).PipeIndex(1) > 0 Then
                                        If JctObj(.EventFirstObjectIndex).PipeIndex(2) <= 0 Then
                                            AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                                    JuncString, EventJctErrors)
                                        End If
                                    Else
                                        AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                                    JuncString, EventJctErrors)
                                    End If
                                Else
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventJctDiffStagPress
                                If .EventFirstObjectIndex > 0 Then
                                    If JctObj(.EventFirstObjectIndex).PipeIndex(1) > 0 Then
                                        If JctObj(.EventFirstObjectIndex).PipeIndex(2) <= 0 Then
                                            AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                                    JuncString, EventJctErrors)
                                        End If
                                    Else
                                        AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                                    JuncString, EventJctErrors)
                                    End If
                                Else
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventJctDiffHGL
                            Case eventEnum.eventJctDiffEGL
                            ' The two pipes are checked independently, so one pipe-difference
                            ' event can add up to two messages.
                            Case eventEnum.eventPipeDiffPress
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                                If .EventSecondObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Pipe " & .EventSecondObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventPipeDiffStagPress
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Pipe " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                                If .EventSecondObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Pipe " & .EventSecondObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventPipeDiffHGL
                            Case eventEnum.eventPipeDiffEGL
                            Case eventEnum.eventSprayOutflow
                            Case eventEnum.eventReservoirGradeline
                            Case eventEnum.eventReservoirLiquidHeight
                            Case eventEnum.eventReservoirLiquidVolume
                            ' Surface pressure, temperature and gas mass share one junction check.
                            Case eventEnum.eventReservoirSurfacePressure,
                                    eventEnum.eventReservoirTemperature,
                                    eventEnum.eventReservoirGasMass
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventValvePercentOpen
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                            Case eventEnum.eventValveCv, eventEnum.eventValveKv
                                If .EventFirstObjectIndex <= 0 Then
                                    AddEventJctError(ErrorString & " Junction " & .EventFirstObject & " does not exist",
                                            JuncString, EventJctErrors)
                                End If
                        End Select
                    Catch ex As Exception
                    End Try
                End With
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Returns True only for the pipe-measured parameters listed in the second Case. Time
    ''' parameters are listed separately but reach the final False, as does every other parameter,
    ''' including the junction and valve-state ones; e.g. eventJctDiffPress gives False.
    ''' GenerateTransientEventString uses this to choose pipe or junction formatting.
    ''' </summary>
    Public Function IsEventAppliedToPipe(LocalEvent As TransientEvent) As Boolean
        Select Case LocalEvent.EventParameter
            Case eventEnum.eventTime, eventEnum.eventTimeDiff
            Case eventEnum.eventStaticPressure, eventEnum.eventStagPressure, eventEnum.eventMassFlow, eventEnum.eventVolFlow, eventEnum.eventVelocity,
                 eventEnum.eventHGL, eventEnum.eventEGL,
                 eventEnum.eventPipeDiffPress, eventEnum.eventPipeDiffStagPress, eventEnum.eventPipeDiffHGL, eventEnum.eventPipeDiffEGL
                Return True
        End Select
        Return False
    End Function
    ''' <summary>
    ''' Entry point for validating multi-condition events before a run. It first resolves indices
    ''' and solver values for all simple events, then scans every junction whose event slot holds a
    ''' multi-condition event, and shows a modal error list. It returns False if any error was
    ''' collected and True otherwise. The return values of the per-event checks are ignored; only
    ''' the collected errors decide the result.
    ''' </summary>
    Friend Function CheckMultiEventsConsistent() As Boolean
        SetupMultiEventsForSolver()
        ' Filled only from EventJctErrors below, so it is non-empty exactly when at least one
        ' error was recorded.
        Dim ErrorList As New List(Of String)
        'This dictionary is an aggregated collection of all errors related to an event for viewing
        'Event errors are indexed by event A dictionary of junction errors.
        Dim EventJctErrors As New Dictionary(Of String, Dictionary(Of String, String))
        ' Junction objects are addressed from 1 to MaxJctIndex. Only the types with bodies below
        ' (branch, control valve, flow known, pressure known, pump, spray, tank and valve) are
        ' examined; all other types are passed over.
        For JctIndex As Integer = 1 To MaxJctIndex
            With JctObj(JctIndex)
                Select Case JctObj(JctIndex).JctType
                    Case JunctionTypeEnum.AIR_VALVE
                    Case JunctionTypeEnum.AREA_CHANGE
                    Case JunctionTypeEnum.BRANCH
                        ' When a slot's parameter is eventMultiCondition, that slot's
                        ' EventOperator holds the multi-condition event number, not a comparison
                        ' operator. The same convention is used by GenerateTransientEventString.
                        If JctObj(JctIndex).JBranch.JctHasEvents Then
                            If JctObj(JctIndex).JBranch.EventParameter(0) = eventEnum.eventMultiCondition Then
                                CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JBranch.EventOperator(0), 0, EventJctErrors)
                            End If
                            ' Slot 1 is checked only when AbsoluteTime is 0 or 1. For the dual
                            ' cyclic and dual sequential modes (2 and 3) only slot 0 is checked.
                            If JctObj(JctIndex).JBranch.AbsoluteTime < 2 Then
                                If JctObj(JctIndex).JBranch.EventParameter(1) = eventEnum.eventMultiCondition Then
                                    CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JBranch.EventOperator(1), 0, EventJctErrors)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.CHECK_VALVE
                    Case JunctionTypeEnum.CONTROL_VALVE
                        If JctObj(JctIndex).JControlValve.JctHasEvents Then
                            If JctObj(JctIndex).JControlValve.EventParameter(0) = eventEnum.eventMultiCondition Then
                                CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JControlValve.EventOperator(0), 0, EventJctErrors)
                            End If
                            If JctObj(JctIndex).JControlValve.AbsoluteTime < 2 Then
                                If JctObj(JctIndex).JControlValve.EventParameter(1) = eventEnum.eventMultiCondition Then
                                    CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JControlValve.EventOperator(1), 0, EventJctErrors)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.DEAD_END
                    Case JunctionTypeEnum.ELBOW
                    Case JunctionTypeEnum.FLOW_KNOWN
                        If JctObj(JctIndex).JFlowKnown.JctHasEvents Then
                            If JctObj(JctIndex).JFlowKnown.EventParameter(0) = eventEnum.eventMultiCondition Then
                                CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JFlowKnown.EventOperator(0), 0, EventJctErrors)
                            End If
                            If JctObj(JctIndex).JFlowKnown.AbsoluteTime < 2 Then
                                If JctObj(JctIndex).JFlowKnown.EventParameter(1) = eventEnum.eventMultiCondition Then
                                    CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JFlowKnown.EventOperator(1), 0, EventJctErrors)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.GAS_ACCUMULATOR
                    Case JunctionTypeEnum.GENCOMP
                    Case JunctionTypeEnum.HEAT_EXCH
                    Case JunctionTypeEnum.JET_PUMP
                    Case JunctionTypeEnum.LIQUID_ACCUMULATOR
                    Case JunctionTypeEnum.TURBINE
                    Case JunctionTypeEnum.ORIFICE
                    Case JunctionTypeEnum.PRESSURE_KNOWN
                        If JctObj(JctIndex).JPresKnown.JctHasEvents Then
                            If JctObj(JctIndex).JPresKnown.EventParameter(0) = eventEnum.eventMultiCondition Then
                                CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JPresKnown.EventOperator(0), 0, EventJctErrors)
                            End If
                            If JctObj(JctIndex).JPresKnown.AbsoluteTime < 2 Then
                                If JctObj(JctIndex).JPresKnown.EventParameter(1) = eventEnum.eventMultiCondition Then
                                    CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JPresKnown.EventOperator(1), 0, EventJctErrors)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.PUMP
                        If JctObj(JctIndex).JPump.JctHasEvents Then
                            If JctObj(JctIndex).JPump.EventParameter(0) = eventEnum.eventMultiCondition Then
                                CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JPump.EventOperator(0), 0, EventJctErrors)
                            End If
                            If JctObj(JctIndex).JPump.AbsoluteTime < 2 Then
                                If JctObj(JctIndex).JPump.EventParameter(1) = eventEnum.eventMultiCondition Then
                                    CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JPump.EventOperator(1), 0, EventJctErrors)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.RELIEF_VALVE
                    Case JunctionTypeEnum.SCREEN_LOSS
                    Case JunctionTypeEnum.SEPARATOR_JCT
                    Case JunctionTypeEnum.SPRAY
                        If JctObj(JctIndex).JSpray.JctHasEvents Then
                            If JctObj(JctIndex).JSpray.EventParameter(0) = eventEnum.eventMultiCondition Then
                                CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JSpray.EventOperator(0), 0, EventJctErrors)
                            End If
                            If JctObj(JctIndex).JSpray.AbsoluteTime < 2 Then
                                If JctObj(JctIndex).JSpray.EventParameter(1) = eventEnum.eventMultiCondition Then
                                    CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JSpray.EventOperator(1), 0, EventJctErrors)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.SURGE_TANK
                    Case JunctionTypeEnum.TANK
                        If JctObj(JctIndex).JTank.JctHasEvents Then
                            If JctObj(JctIndex).JTank.EventParameter(0) = eventEnum.eventMultiCondition Then
                                CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JTank.EventOperator(0), 0, EventJctErrors)
                            End If
                            If JctObj(JctIndex).JTank.AbsoluteTime < 2 Then
                                If JctObj(JctIndex).JTank.EventParameter(1) = eventEnum.eventMultiCondition Then
                                    CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JTank.EventOperator(1), 0, EventJctErrors)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.TEE_AND_WYE
                    Case JunctionTypeEnum.THREE_WAY_VALVE
                    Case JunctionTypeEnum.VALVE
                        If JctObj(JctIndex).JValve.JctHasEvents Then
                            If JctObj(JctIndex).JValve.EventParameter(0) = eventEnum.eventMultiCondition Then
                                CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JValve.EventOperator(0), 0, EventJctErrors)
                            End If
                            If JctObj(JctIndex).JValve.AbsoluteTime < 2 Then
                                If JctObj(JctIndex).JValve.EventParameter(1) = eventEnum.eventMultiCondition Then
                                    CheckMultiEventConsistent(JctObj(JctIndex), JctObj(JctIndex).JValve.EventOperator(1), 0, EventJctErrors)
                                End If
                            End If
                        End If
                    Case JunctionTypeEnum.VENTURI
                    Case JunctionTypeEnum.VOLUME_BALANCE
                End Select
            End With
        Next
        ' Report layout: a heading and a blank line, then for each message its lines, a "Junctions
        ' affected:" line, the indented junction labels and a blank line.
        If EventJctErrors.Count > 0 Then
            'Report event to the user in a formatted manner
            ErrorList.Add("Resolve the following Multi-condition Event issues before before running the model:")
            ErrorList.Add("")
            For Each EV In EventJctErrors.Keys
                ' Each key was built with vbNewLine inside it, so splitting on the carriage return
                ' gives one list entry for the multi-condition line and one for the simple-event
                ' line.
                ErrorList.AddRange(EV.Split(vbCr))
                ErrorList.Add("")
                ErrorList.Add("     Junctions affected:")
                For Each JctError In EventJctErrors(EV).Keys
                    ErrorList.Add("               " & JctError)
                Next
                ErrorList.Add("")
            Next
        End If
        If ErrorList.Count > 0 Then
            ' The dialog is modal and owned by FORMWorkspace. It is disposed once the user closes
            ' it, and the function then returns False.
            Dim GenInfoForm As New General_Info_Form
            With GenInfoForm
                .HideHelp()
                .Text = "Multi-Condition Event Errors"
                .LBL_Header.Text = "Errors:"
                .ShowDataWithList(0, 0, ErrorList, True, True)
            End With
            GenInfoForm.StartPosition = FormStartPosition.CenterParent
            GenInfoForm.ShowDialog(FORMWorkspace)
            GenInfoForm.Dispose()
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Runs over every simple event in the shared list, whether or not a multi-condition event uses
    ''' it. For each event it first resolves the object tags to junction indices (categories 1 to 3)
    ''' or pipe indices (-1 and -2); category 0 and any other value keep the stored indices. It then
    ''' stores EventValue converted to the solver's base unit in EventValueSolver. Index resolution
    ''' must come first because the pressure conversions look up ambient pressure through the
    ''' resolved index.
    ''' </summary>
    Public Sub SetupMultiEventsForSolver()
        ' If an event throws, that event is skipped without a message and keeps whatever index
        ' and solver values it had before; the loop moves on to the next event.
        Try
            Dim SimpleEvnt As TransientEventSimple
            For Each SimpleEvnt In TransientEventSimpleList.Values
                Try
                ' The category number chooses only how the tags are resolved. Unit conversion
                ' below is chosen separately by the parameter.
                Dim MultiLocalIndex As Integer = EventParameterType(SimpleEvnt.Data.EventParameter)
                'This index is not a pipe index
                Select Case MultiLocalIndex
                    Case 1, 2, 3
                        ' Both objects are resolved even when the parameter uses only the first
                        ' one.
                        SimpleEvnt.Data.EventFirstObjectIndex = JctIndexFromTag(SimpleEvnt.Data.EventFirstObject)
                        SimpleEvnt.Data.EventSecondObjectIndex = JctIndexFromTag(SimpleEvnt.Data.EventSecondObject)
                    Case 0    'this index does not need to change from the database value
                    Case -1, -2
                        SimpleEvnt.Data.EventFirstObjectIndex = PipeIndexFromTag(SimpleEvnt.Data.EventFirstObject)
                        SimpleEvnt.Data.EventSecondObjectIndex = PipeIndexFromTag(SimpleEvnt.Data.EventSecondObject)
                        'Currently events designated with -1 or -2 will apply to pipes
                    Case Else
                End Select
                'Multiply each value entered by the user by the "seconds" conversion factor for time family
                'Time of day and accumulated time are currently not in the same units as other time events and are seconds
                'since midnight of each day-- no conversion is necessary
                Select Case SimpleEvnt.Data.EventParameter
                    ' Time values are scaled into unit family 24's base unit. For example, with a
                    ' factor of 60 from the entered unit to the base unit, a value of 2 becomes
                    ' 120.
                    Case eventEnum.eventTime, eventEnum.eventTimeDiff
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(24, SimpleEvnt.Data.EventValueUnits, UnitFamily(24).BaseUnit)
                    Case eventEnum.eventStaticPressure, eventEnum.eventStagPressure
                        ' AmbientP stays -1 unless the units are in the pressure family 6 and are
                        ' not absolute. In that case ambient pressure is looked up at the resolved
                        ' pipe and its location before converting.
                        Dim AmbientP As Single = -1
                        If IsUnitsInFamily(6, SimpleEvnt.Data.EventValueUnits) Then
                            If IsPressAbsolute(SimpleEvnt.Data.EventValueUnits) = False Then
                                AmbientP = GetPAmbientAt(PressureAmbientLocationEnum.UsePipeIndex, SimpleEvnt.Data.EventFirstObjectIndex, SimpleEvnt.Data.EventFirstLocation, 0, 0)
                            End If
                        End If
                        SimpleEvnt.Data.EventValueSolver = ConvertPressure(SimpleEvnt.Data.EventValue, SimpleEvnt.Data.EventValueUnits, UnitFamily(6).BaseUnit, AmbientP)
                    ' Same pattern as pipe pressure, but ambient pressure is taken at the
                    ' elevation of the resolved junction's pipe connection, selected by
                    ' EventFirstLocation.
                    Case eventEnum.eventReservoirSurfacePressure
                        Dim AmbientP As Single = -1
                        If IsUnitsInFamily(6, SimpleEvnt.Data.EventValueUnits) Then
                            If IsPressAbsolute(SimpleEvnt.Data.EventValueUnits) = False Then
                                AmbientP = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0,
                                                                JctObj(SimpleEvnt.Data.EventFirstObjectIndex).PipeElevationFeet(SimpleEvnt.Data.EventFirstLocation), 0)
                            End If
                        End If
                        SimpleEvnt.Data.EventValueSolver = ConvertPressure(SimpleEvnt.Data.EventValue, SimpleEvnt.Data.EventValueUnits, UnitFamily(6).BaseUnit, AmbientP)
                    Case eventEnum.eventReservoirTemperature
                        SimpleEvnt.Data.EventValueSolver = ConvertTemperature(SimpleEvnt.Data.EventValue, SimpleEvnt.Data.EventValueUnits, UnitFamily(7).BaseUnit)
                    Case eventEnum.eventMassFlow
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(5, SimpleEvnt.Data.EventValueUnits, UnitFamily(5).BaseUnit)
                    Case eventEnum.eventVolFlow
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(4, SimpleEvnt.Data.EventValueUnits, UnitFamily(4).BaseUnit)
                    Case eventEnum.eventVelocity
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(3, SimpleEvnt.Data.EventValueUnits, UnitFamily(3).BaseUnit)
                    Case eventEnum.eventHGL, eventEnum.eventEGL
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(0, SimpleEvnt.Data.EventValueUnits, UnitFamily(0).BaseUnit)
                    ' Missing or unknown units are replaced with "Decimal" and stored back on the
                    ' event before converting in family 22, so later reads of the units see
                    ' "Decimal".
                    Case eventEnum.eventPumpSpeed
                        If UnitsExist(SimpleEvnt.Data.EventValueUnits) = False Then
                            SimpleEvnt.Data.EventValueUnits = "Decimal"
                        End If
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(22, SimpleEvnt.Data.EventValueUnits, UnitFamily(22).BaseUnit)
                    Case eventEnum.eventCheckValve, eventEnum.eventReliefValve, eventEnum.eventControlValve
                        ' For valve-state events the operator code itself is the state, so its
                        ' integer value becomes the solver value and EventValue is not used.
                        SimpleEvnt.Data.EventValueSolver = CInteger(CInt(SimpleEvnt.Data.EventOperator).ToString, False)
                    Case eventEnum.eventJctDiffPress, eventEnum.eventJctDiffStagPress
                        ' Junction pressure differences convert to family 6's base unit with
                        ' ambient -1, the same value used above when no ambient pressure is looked
                        ' up. Pipe differences below use family 11 instead.
                        SimpleEvnt.Data.EventValueSolver =
                            ConvertPressure(SimpleEvnt.Data.EventValue, SimpleEvnt.Data.EventValueUnits, UnitFamily(6).BaseUnit, -1)
                    Case eventEnum.eventJctDiffHGL, eventEnum.eventJctDiffEGL
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(0, SimpleEvnt.Data.EventValueUnits, UnitFamily(0).BaseUnit)
                    Case eventEnum.eventPipeDiffPress, eventEnum.eventPipeDiffStagPress
                        SimpleEvnt.Data.EventValueSolver =
                            ConvertPressure(SimpleEvnt.Data.EventValue, SimpleEvnt.Data.EventValueUnits, UnitFamily(11).BaseUnit, -1)
                    Case eventEnum.eventPipeDiffHGL, eventEnum.eventPipeDiffEGL
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(0, SimpleEvnt.Data.EventValueUnits, UnitFamily(0).BaseUnit)
                    Case eventEnum.eventSprayOutflow
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(4, SimpleEvnt.Data.EventValueUnits, UnitFamily(4).BaseUnit)
                    Case eventEnum.eventReservoirGradeline, eventEnum.eventReservoirLiquidHeight
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(0, SimpleEvnt.Data.EventValueUnits, UnitFamily(0).BaseUnit)
                    Case eventEnum.eventSurgeTankGradeline, eventEnum.eventSurgeTankLiquidHeight
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(0, SimpleEvnt.Data.EventValueUnits, UnitFamily(0).BaseUnit)
                    Case eventEnum.eventGasAccumulatorLiquidHeight
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(0, SimpleEvnt.Data.EventValueUnits, UnitFamily(0).BaseUnit)
                    Case eventEnum.eventReservoirLiquidVolume
                        SimpleEvnt.Data.EventValueSolver =
                            SimpleEvnt.Data.EventValue *
                            GetConversionFactor(2, SimpleEvnt.Data.EventValueUnits, UnitFamily(2).BaseUnit)
                    Case eventEnum.eventValvePercentOpen
                        SimpleEvnt.Data.EventValueSolver = SimpleEvnt.Data.EventValue *
                                        GetConversionFactor(22, SimpleEvnt.Data.EventValueUnits, UnitFamily(22).BaseUnit)
                    Case eventEnum.eventValveCv  'No unit conversion required---- units should be gal/min diff psi
                        SimpleEvnt.Data.EventValueSolver = SimpleEvnt.Data.EventValue
                    Case eventEnum.eventValveKv 'No unit conversion required---- conversion is made when the value is updated
                        ' The stored Kv is turned into Cv through Kv_To_Cv, so the solver always
                        ' receives a Cv-type value for both valve coefficient parameters.
                        SimpleEvnt.Data.EventValueSolver = Kv_To_Cv(SimpleEvnt.Data.EventValue)
                    ' Parameters without their own case, including the gas-mass parameter, pass
                    ' the entered value through unchanged.
                    Case Else
                        SimpleEvnt.Data.EventValueSolver = SimpleEvnt.Data.EventValue
                End Select
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
        Return
    End Sub
    ''' <summary>
    ''' Describes the two event slots held in parallel arrays, writing the text for index 0 to str1
    ''' and for index 1 to str2. Every array must have at least two elements. The constructor takes
    ''' object before location, while the parameter list here gives location first.
    ''' </summary>
    Friend Sub GenerateTransientEventStrings(mvarEventParameter() As Integer, mvarEventOperator() As Integer, mvarEventValue() As Single, mvarEventValueUnits() As String,
                                             mvarEventFirstLocation() As Integer, mvarEventFirstObject() As Integer, mvarEventSecondLocation() As Integer, mvarEventSecondObject() As Integer,
                                             ByRef str1 As String, ByRef str2 As String)
        'Makes string decriptions of simple events from arrays (assumes two available events)------------and returns strings
        Dim Data1 As New TransientEvent(CType(mvarEventParameter(0), eventEnum), CType(mvarEventOperator(0), operatorEnum),
                                            mvarEventValue(0), mvarEventValueUnits(0),
                                            mvarEventFirstObject(0), mvarEventFirstLocation(0),
                                            mvarEventSecondObject(0), mvarEventSecondLocation(0))
        Dim Data2 As New TransientEvent(CType(mvarEventParameter(1), eventEnum), CType(mvarEventOperator(1), operatorEnum),
                                            mvarEventValue(1), mvarEventValueUnits(1),
                                            mvarEventFirstObject(1), mvarEventFirstLocation(1),
                                            mvarEventSecondObject(1), mvarEventSecondLocation(1))
        str1 = GenerateTransientEventString(Data1)
        str2 = GenerateTransientEventString(Data2)
    End Sub
    ''' <summary>
    ''' Builds one line of text for an event. A multi-condition slot shows the referenced event's
    ''' name, or a deleted marker if it is gone. An unspecified parameter, or unknown units on
    ''' anything other than a valve-state event, gives "Unspecified". Pipe events show the pipe
    ''' numbers with inlet or outlet, then the operator, value and units. Other events show a state
    ''' label or the operator and value, followed by " @ J" and the junction numbers.
    ''' </summary>
    Friend Function GenerateTransientEventString(data As TransientEvent) As String
        Dim RetStr As New Text.StringBuilder
        If data.EventParameter = eventEnum.eventMultiCondition Then
            Dim strEventID As String = "M" & Format(CInt(data.EventOperator), "000")
            If TransientEventMultiConditionList.ContainsKey(strEventID) Then
                RetStr.Append("Multi-Condition (" & TransientEventMultiConditionList(strEventID).Name & ")")
            Else
                RetStr.Append("Multi-Condition (***Deleted***)")
            End If
            Return RetStr.ToString
        End If
        If data.EventParameter = eventEnum.eventUnspecified Then
            RetStr.Append("Unspecified")
            Return RetStr.ToString
        ElseIf Not UnitsExist(data.EventValueUnits) Then
            ' Check, control and relief valve events describe a state with no units, so they skip
            ' the unit check.
            If data.EventParameter <> eventEnum.eventCheckValve And data.EventParameter <> eventEnum.eventControlValve And data.EventParameter <> eventEnum.eventReliefValve Then
                RetStr.Append("Unspecified")
                Return RetStr.ToString
            End If
        End If
        RetStr.Append(GetEventText(data.EventParameter, True))
        If IsEventAppliedToPipe(data) Then
            ' Parsed as (EventFirstObject = -1) = False, so the pipe part is added only when the
            ' first object is set.
            If data.EventFirstObject = -1 = False Then
                RetStr.Append(" " & data.EventFirstObject.ToString)
                ' Location 1 adds " (Inlet)" and 2 adds " (Outlet)"; any other value adds nothing.
                If data.EventFirstLocation = 1 Then
                    RetStr.Append(" (Inlet)")
                ElseIf data.EventFirstLocation = 2 Then
                    RetStr.Append(" (Outlet)")
                End If
                ' A second pipe is shown only when its number is above 0, e.g. "... 4 (Inlet) and
                ' 9 (Outlet)".
                If data.EventSecondObject > 0 Then
                    RetStr.Append(" and " & data.EventSecondObject.ToString)
                    If data.EventSecondLocation = 1 Then
                        RetStr.Append(" (Inlet)")
                    ElseIf data.EventSecondLocation = 2 Then
                        RetStr.Append(" (Outlet)")
                    End If
                End If
            End If
            RetStr.Append(" " & GetOperatorText(data.EventOperator))
            ' EventValue may be empty. In that case neither the value nor the units are appended.
            If data.EventValue.HasValue Then
                RetStr.Append(" " & data.EventValue.ToString)
                If data.EventValueUnits Is Nothing = False Then
                    RetStr.Append(" " & data.EventValueUnits)
                End If
            End If
        Else
            ' For check and relief valves the operator code stands for a state, e.g.
            ' operatorGreaterThan shows "(Open)". Codes not listed add no label.
            If data.EventParameter = eventEnum.eventCheckValve Then
                Select Case data.EventOperator
                    Case operatorEnum.operatorGreaterThanEqual
                        RetStr.Append(" (Closed)")
                    Case operatorEnum.operatorGreaterThan
                        RetStr.Append(" (Open)")
                    Case operatorEnum.operatorLessThanEqual
                        RetStr.Append(" (Start Opening)")
                    Case operatorEnum.operatorLessThan
                        RetStr.Append(" (Start Closing)")
                End Select

            ElseIf data.EventParameter = eventEnum.eventControlValve Then
                ' Control valve operator codes map to control states; any code not listed shows
                ' "(Re-Opening to Control)".
                Select Case data.EventOperator
                    Case operatorEnum.operatorGreaterThanEqual
                        RetStr.Append(" (Lost Control, Fully Open)")
                    Case operatorEnum.operatorGreaterThan
                        RetStr.Append(" (Controlling)")
                    Case operatorEnum.operatorEqualTo
                        RetStr.Append(" (Lost Control, Closed)")
                    Case operatorEnum.operatorLessThan
                        RetStr.Append(" (Losing Control, Opening)")
                    Case operatorEnum.operatorStateEqual
                        RetStr.Append(" (Losing Control, Closing)")
                    Case Else
                        RetStr.Append(" (Re-Opening to Control)")
                End Select
            ElseIf data.EventParameter = eventEnum.eventReliefValve Then
                Select Case data.EventOperator
                    Case operatorEnum.operatorGreaterThanEqual
                        RetStr.Append(" (Closed)")
                    Case operatorEnum.operatorGreaterThan
                        RetStr.Append(" (Open)")
                    Case operatorEnum.operatorLessThanEqual
                        RetStr.Append(" (Start Opening)")
                    Case operatorEnum.operatorLessThan
                        RetStr.Append(" (Start Closing)")
                End Select
            Else
                ' Other junction events show the operator and value. Units are omitted when they
                ' belong to family 31.
                RetStr.Append(" " & GetOperatorText(data.EventOperator))
                If data.EventValue.HasValue Then
                    RetStr.Append(" " & data.EventValue.ToString)
                    If IsUnitsInFamily(31, data.EventValueUnits) Then
                        'Since pressure difference values --- must override user decorator of absolute, gage or Differential
                        RetStr.Append("")
                    ElseIf data.EventValueUnits Is Nothing = False Then
                        RetStr.Append(" " & data.EventValueUnits)

                    End If
                End If
            End If

            ' Junction events always end with " @ J". When the first object is -1, no number
            ' follows it.
            RetStr.Append(" @ J")
            If data.EventFirstObject = -1 = False Then
                RetStr.Append(data.EventFirstObject.ToString)
                If data.EventSecondObject > 0 Then
                    RetStr.Append(" and J" & data.EventSecondObject.ToString)
                End If
            End If
        End If
        'fix areas where deleted junctions will appear in string as -1
        'and where there are errors in event value units in strings
        Return StripUnsetMarkers(RetStr.ToString)
    End Function
    ''' <summary>
    ''' Removes every "-1" that is not part of a longer number (an unset marker), and turns each
    ''' double space left behind into one.
    ''' </summary>
    Friend Function StripUnsetMarkers(EventText As String) As String
        ' Example: "Pump -1 > 5" becomes "Pump  > 5", and then "Pump > 5". A "-1" followed by a
        ' digit, dot, comma or E (such as -10 or -1.5) is kept. Replace makes one pass, so a run
        ' of three spaces ends up as two.
        Return System.Text.RegularExpressions.Regex.Replace(EventText, "-1(?![0-9.,E])", "").Replace("  ", " ")
    End Function
    ''' <summary>
    ''' Appends to the caller's list the IDs of simple members whose parameter equals the one asked
    ''' for, following nested multi-condition events while Level is below 6. An unknown top-level
    ''' number returns without changing the list, and missing simple members are skipped rather than
    ''' reported.
    ''' </summary>
    Public Sub GetEventIDsWithParameterFromMultiConditional(MultiConditionalEventID As Integer, EventParameterOfInterest As eventEnum,
                                                         Level As Integer, ByRef EventIDsOfEventsWithParameter As List(Of String))
        'Do nothing if the event specified not found in the list.  Events are removed from others as being deleted.
        Dim MultiEvnt As TransientEventMultiCondition
        If TransientEventMultiConditionList.ContainsKey("M" & Format(MultiConditionalEventID, "000")) Then
            MultiEvnt = TransientEventMultiConditionList("M" & Format(MultiConditionalEventID, "000"))
        Else
            Return
        End If

        For Each EventID In MultiEvnt.Events
            If EventID.StartsWith("M") Then
                If Level < 6 Then
                    ' Val reads the number after every "M" is removed, e.g. "M012" gives 12, which
                    ' the callee formats back to "M012".
                    GetEventIDsWithParameterFromMultiConditional(Val(EventID.Replace("M", "")), EventParameterOfInterest, Level + 1, EventIDsOfEventsWithParameter)
                End If
            Else
                Dim SimpleEvnt As TransientEventSimple
                If TransientEventSimpleList.ContainsKey(EventID) Then
                    SimpleEvnt = TransientEventSimpleList(EventID)
                Else
                    Continue For
                End If
                If SimpleEvnt.Data.EventParameter = EventParameterOfInterest Then
                    ' The same simple event can sit under several branches, so the Contains test
                    ' keeps each ID in the list only once.
                    If EventIDsOfEventsWithParameter.Contains(EventID) = False Then
                        EventIDsOfEventsWithParameter.Add(EventID)
                    End If
                End If
            End If
        Next
    End Sub

End Module
