' Keeps solver messages in a three-level store, keyed by warning level, then by message type in
' sorted order, then by list of MsgMgrMessage in insertion order, and keeps a separate list of
' discrete events keyed by time and junction index. The constructor adds every level key once; the
' Clear methods empty the inner collections but leave those keys, so the display methods can index
' any level without checking for it first. displayMsgs renders the store into a DevExpress
' TreeList, merging multi-object message types into one message each and listing junction
' messages, then pipe messages, then the rest. Design alerts get per-component banners,
' sonic-choking messages go to a ListBox, and AddEvent fills the event list subject to a
' per-junction cap. Option Strict Off is what lets the display loop decrement a warninglevelEnum
' variable and assign the Integer result back without a cast.
Option Strict Off
Option Explicit On
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList

Partial Friend Class MessageMgr
    ' class that stores messages

    Private messages As New Dictionary(Of Output_Mod.warninglevelEnum, SortedDictionary(Of messageTypeEnum, List(Of MsgMgrMessage))) ' dictionary def'd by warning level, then message type, then a message obj w no objID defined

    Private skipCautions As Boolean = False
    Private skipInfos As Boolean = False
    '
    ' List of messages that are multi-object
    '
    Private moList As New List(Of MessageMgr.messageTypeEnum)({messageTypeEnum.ConstFrictionFactorsUsedInTransAnalysisFrictionEstimated, messageTypeEnum.ConstFrictionFactorsUsedInTransAnalysisSteadyStFriction, messageTypeEnum.PipeLargeVaporVolume,
                                                               messageTypeEnum.PipeVaporVolumeOver100, messageTypeEnum.PipeNegFlowInNFPAPath, messageTypeEnum.ChempakPipeTempBelowSaturation, messageTypeEnum.SteamCalcPipeTempBelowSaturation,
                                                               messageTypeEnum.AFTStandardPipePressAboveSaturation, messageTypeEnum.CPPipeInletTempLow, messageTypeEnum.CPPipeOutletTempLow, messageTypeEnum.CPPipeInletTempHigh, messageTypeEnum.CPPipeOutletTempHigh,
                                                               messageTypeEnum.CPPipeInletPressureLow, messageTypeEnum.CPPipeOutletPressureLow, messageTypeEnum.CPPipeInletPressureHigh, messageTypeEnum.CPPipeOutletPressureHigh,
                                                               messageTypeEnum.MultiScenarioOutputScenarioList, messageTypeEnum.MultiScnearioOutputErrorList, messageTypeEnum.SoundPowerLevelExceedsGuideline, messageTypeEnum.DetailedTeeAutoOrientationInconsistencies,
                                                               messageTypeEnum.PipeHasVaporVolume, messageTypeEnum.LaminarPipesCorrectionsOff, messageTypeEnum.LaminarPipesCorrectionsOnDefault, messageTypeEnum.LaminarPipesCorrectionsOnModified,
                                                               messageTypeEnum.ForcePipeNotInScenario, messageTypeEnum.ForceDupStartEndStations, messageTypeEnum.ForceMovedEndNode, messageTypeEnum.ForceInvalidLength, messageTypeEnum.ForceInvalidPath,
                                                               messageTypeEnum.ForcePathIsBranching, messageTypeEnum.FillingDrainingTwoPhaseCondition})

    ''' <summary>
    ''' Adds an empty sorted dictionary for each of the nine levels, so later messages.Item(level)
    ''' lookups in Clear, ClearDAs and the display methods find the key; a level left out here would
    ''' raise KeyNotFoundException there.
    ''' </summary>
    Sub New()
        ' init each level
        messages.Add(Output_Mod.warninglevelEnum.warninglevelInfo, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        messages.Add(Output_Mod.warninglevelEnum.warninglevelCaution, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        messages.Add(Output_Mod.warninglevelEnum.warninglevelRecommendation, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        messages.Add(Output_Mod.warninglevelEnum.warninglevelWarning, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        messages.Add(Output_Mod.warninglevelEnum.warninglevelCritical, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        messages.Add(Output_Mod.warninglevelEnum.warninglevelError, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        messages.Add(Output_Mod.warninglevelEnum.warninglevelDesignAlert, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        messages.Add(Output_Mod.warninglevelEnum.warninglevelSonicChoking, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        messages.Add(Output_Mod.warninglevelEnum.warninglevelPulsation, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))

        ' EventList maps event time to a junction-index-sorted dictionary of message strings, and
        ' AddEvent is what fills it.
        EventList = New Dictionary(Of Single, SortedDictionary(Of Integer, List(Of String)))

        ' All four counters start at zero, matching the empty store.
        NumMessages = 0
        NumDesignAlerts = 0
        NumSonicChoking = 0
        NumPulsationSummary = 0
    End Sub

    '
    ' Clear all msgs
    '
    Friend Sub Clear()
        ' Only the inner type dictionaries are cleared, never removed, so the invariant set up by
        ' the constructor that every level key exists still holds afterwards.
        messages.Item(Output_Mod.warninglevelEnum.warninglevelInfo).Clear()
        messages.Item(Output_Mod.warninglevelEnum.warninglevelCaution).Clear()
        messages.Item(Output_Mod.warninglevelEnum.warninglevelRecommendation).Clear()
        messages.Item(Output_Mod.warninglevelEnum.warninglevelWarning).Clear()
        messages.Item(Output_Mod.warninglevelEnum.warninglevelCritical).Clear()
        messages.Item(Output_Mod.warninglevelEnum.warninglevelError).Clear()
        messages.Item(Output_Mod.warninglevelEnum.warninglevelDesignAlert).Clear()
        messages.Item(Output_Mod.warninglevelEnum.warninglevelSonicChoking).Clear()
        messages.Item(Output_Mod.warninglevelEnum.warninglevelPulsation).Clear()

        ' Events are discarded together with the messages, so a full Clear leaves nothing from the
        ' previous run.
        EventList.Clear()


        ' Counters are reset here in step with the cleared collections; ClearDAs resets only the
        ' design alert counter.
        NumMessages = 0
        NumDesignAlerts = 0
        NumSonicChoking = 0
        NumPulsationSummary = 0
    End Sub
    '
    ' Clear all Design Alerts
    '
    Friend Sub ClearDAs()
        ' Only the design alert level and its counter are touched; messages, events and the other
        ' counters stay as they are.
        NumDesignAlerts = 0
        messages.Item(Output_Mod.warninglevelEnum.warninglevelDesignAlert).Clear()
    End Sub
    '
    ' Ensure that when similar messages are generated for multiple objects, that only the non-redundend set of messages is displayed(only called for transient output at this time)
    ' Bug 356  For Transient Output, Transient messages are not dis-aggregated by pipe. This is not correct, there should be a separate message for each pipe. In addition, should be combined into 1 message if multiple junctions are on the same pipe
    '
    Friend Sub ClearMessageDuplicates()
        ' Builds a fresh store rather than removing items in place, since removing from a list
        ' while a For Each walks it would throw.
        Dim tempMessages As New Dictionary(Of Output_Mod.warninglevelEnum, SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))
        For Each warnlvlkvp As KeyValuePair(Of Output_Mod.warninglevelEnum, SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage))) In messages
            ' Every level key is copied even when its dictionary is empty, so the rebuilt store
            ' keeps all nine keys that the display methods index.
            If Not tempMessages.ContainsKey(warnlvlkvp.Key) Then tempMessages.Add(warnlvlkvp.Key, New SortedDictionary(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)))

            For Each msgkvp As KeyValuePair(Of MessageMgr.messageTypeEnum, List(Of MsgMgrMessage)) In warnlvlkvp.Value
                If Not tempMessages.Item(warnlvlkvp.Key).ContainsKey(msgkvp.Key) Then tempMessages.Item(warnlvlkvp.Key).Add(msgkvp.Key, New List(Of MsgMgrMessage))

                For Each msgmsg As MsgMgrMessage In msgkvp.Value
                    ' List.Contains compares with MsgMgrMessage's Equals, so a message is dropped
                    ' only when an equal one was already kept; the first occurrence wins and the
                    ' remaining order is unchanged, e.g. A, B, A becomes A, B.
                    If Not tempMessages.Item(warnlvlkvp.Key).Item(msgkvp.Key).Contains(msgmsg) Then
                        tempMessages.Item(warnlvlkvp.Key).Item(msgkvp.Key).Add(msgmsg)
                    End If
                Next
            Next
        Next
        ' The field now points at the rebuilt dictionary and the old one is discarded.
        messages = tempMessages
    End Sub

    ''' <summary>
    ''' With isDesignAlerts set, all work goes to displayDesignAlerts and the normal levels are not
    ''' shown; multiScenNode is the parent for the level headers, and scenPath is passed through to
    ''' every message's display call.
    ''' </summary>
    Friend Sub displayMsgs(ByVal tree As TreeList, Optional ByVal multiScenNode As TreeListNode = Nothing, Optional ByVal scenPath As String = "", Optional ByVal isDesignAlerts As Boolean = False)
        If isDesignAlerts Then
            displayDesignAlerts(tree, multiScenNode, scenPath)
        Else

            Dim needToExpand As Boolean = False
            ' The Do loop below starts at the Error level and steps the enum down by one each pass
            ' until it falls below warninglevelInfo, so the tree shows the most severe level
            ' first.
            Dim displayMsgLvl As Output_Mod.warninglevelEnum = Output_Mod.warninglevelEnum.warninglevelError
            Do
                ' for sorting all msgs
                Dim myJctNodes As New List(Of MsgMgrMessage)
                Dim myPipeNodes As New List(Of MsgMgrMessage)
                Dim myOtherNodes As New List(Of MsgMgrMessage)
                ' The header for a level is added only inside the message-type loop, so a level
                ' with no type keys gets no header node at all.
                Dim headerNotAdded As Boolean = True
                ' When multiScenNode is Nothing, AppendNode puts each level header at the tree's
                ' top level; otherwise the headers go under that scenario node.
                Dim newWarnLvlNode As TreeListNode = multiScenNode
                ' This is a placeholder node; it is replaced by the appended header on the first
                ' message type, and that header is the parent for every message of this level.
                Dim warnLvlNode As New TreeListNode
                ' Keys come from a SortedDictionary, so message types are visited in ascending
                ' messageTypeEnum order.
                For Each msgtype As MessageMgr.messageTypeEnum In messages.Item(displayMsgLvl).Keys
                    If headerNotAdded Then
                        Select Case displayMsgLvl
                            Case Output_Mod.warninglevelEnum.warninglevelError
                                warnLvlNode = tree.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "ERROR", "", "", "", "", "", "")}, newWarnLvlNode)
                            Case Output_Mod.warninglevelEnum.warninglevelCritical
                                warnLvlNode = tree.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CRITICAL WARNING", "", "", "", "", "", "")}, newWarnLvlNode)
                            Case Output_Mod.warninglevelEnum.warninglevelWarning
                                warnLvlNode = tree.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING", "", "", "", "", "", "")}, newWarnLvlNode)
                            Case Output_Mod.warninglevelEnum.warninglevelRecommendation
                                warnLvlNode = tree.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "RECOMMENDATION", "", "", "", "", "", "")}, newWarnLvlNode)
                            Case Output_Mod.warninglevelEnum.warninglevelCaution
                                warnLvlNode = tree.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION", "", "", "", "", "", "")}, newWarnLvlNode)
                            Case Output_Mod.warninglevelEnum.warninglevelInfo
                                warnLvlNode = tree.AppendNode(New Object() {LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "INFORMATION", "", "", "", "", "", "")}, newWarnLvlNode)
                        End Select

                        headerNotAdded = False
                    End If
                    ' For a type listed in moList, all stored messages of that type are folded
                    ' into one finalMessage and shown as a single entry, instead of one entry per
                    ' object.
                    If moList.Contains(msgtype) Then ' a multi-object message subject to collecting multiple objects (ie messages based on a single fact in which all the objects are involved)
                        ' messagetype is a moList type and msg contains multiple instances of messages to be clumped together under one parent message (ie crit p an t entering all casings)

                        Dim finalMessage As New MsgMgrMessage
                        ' The first message supplies the shared text and metadata; each later one
                        ' adds only its object-specific fragments and its ID. Each message must
                        ' hold at least one objID, since objID(0) is read.
                        Dim firstMsgFound As Boolean = True
                        For Each msg As MsgMgrMessage In messages.Item(displayMsgLvl).Item(msgtype)
                            If firstMsgFound Then
                                'get the first msg and save all of the common pieces (ie all of the msgFragments, objtype, level and msgType), we will be adding objIDs to these fragment structures
                                For i As Integer = 0 To msg.msgFragments.Count - 1
                                    finalMessage.msgFragments.Add(msg.msgFragments(i))
                                Next
                                finalMessage.objtype = msg.objtype
                                finalMessage.warningLevel = msg.warningLevel
                                finalMessage.msgType = msg.msgType
                                finalMessage.outputType = msg.outputType
                                finalMessage.multiObjFgmntSkip = msg.multiObjFgmntSkip
                                ' The first object's ID is added twice here, and each later
                                ' message adds one more. For messages A, B and C with four
                                ' fragments and multiObjFgmntSkip 2, finalMessage gets A's four
                                ' fragments, then fragments 2 and 3 of B and of C, eight in total,
                                ' and objIDs A, A, B, C.
                                finalMessage.objID.Add(msg.objID(0))
                                finalMessage.objID.Add(msg.objID(0))

                                firstMsgFound = False
                            Else
                                ' pieces are saved, just adding the diff objIDs in the finalMessage, all objIDs are in each msgFragment but we just want the last one
                                For i As Integer = msg.multiObjFgmntSkip To msg.msgFragments.Count - 1
                                    finalMessage.msgFragments.Add(msg.msgFragments(i))
                                Next
                                ' The skip count used above comes from each later message itself,
                                ' not from the value copied from the first message.
                                finalMessage.objID.Add(msg.objID(0))   ' add another objID to fill out the message
                            End If
                        Next
                        ' display the one message and sort message
                        If finalMessage.objtype = ComponentData.objtypesEnum.objtypeJct Then
                            ' The merged message is filed under the first message's objtype,
                            ' whatever the types of the objects merged after it.
                            myJctNodes.Add(finalMessage)
                        ElseIf finalMessage.objtype = ComponentData.objtypesEnum.objtypePipe Then
                            myPipeNodes.Add(finalMessage)
                        Else
                            myOtherNodes.Add(finalMessage)
                        End If
                    Else
                        ' sort the rest of the msgs
                        For Each msg As MsgMgrMessage In messages.Item(displayMsgLvl).Item(msgtype)
                            If msg.objtype = ComponentData.objtypesEnum.objtypeJct Then
                                myJctNodes.Add(msg)
                            ElseIf msg.objtype = ComponentData.objtypesEnum.objtypePipe Then
                                myPipeNodes.Add(msg)
                            Else
                                myOtherNodes.Add(msg)
                            End If
                        Next
                    End If 'moList.contains 
                Next 'msgType

                ' Within each level, junction messages come first, then pipe messages, then all
                ' others; inside each group the order follows message type and then insertion. The
                ' three lists are recreated on every pass, so the grouping never crosses levels.
                For Each msg As MsgMgrMessage In myJctNodes
                    msg.display(tree, warnLvlNode, scenPath, False)
                    needToExpand = True
                Next
                For Each msg As MsgMgrMessage In myPipeNodes
                    msg.display(tree, warnLvlNode, scenPath, False)
                    needToExpand = True
                Next
                For Each msg As MsgMgrMessage In myOtherNodes
                    msg.display(tree, warnLvlNode, scenPath, False)
                    needToExpand = True
                Next
                ' This decrement relies on Option Strict Off. Every enum value from Error down to
                ' Info is visited, and each visited value needs a key in messages, which the
                ' constructor provides.
                displayMsgLvl -= 1
            Loop Until displayMsgLvl < Output_Mod.warninglevelEnum.warninglevelInfo
            ' ExpandAll opens every node in the tree, including nodes that were there before this
            ' call.
            tree.ExpandAll()
        End If
    End Sub

    ''' <summary>
    ''' Design alerts go under "==== ... ====" banners, one per component category. Each banner is
    ''' appended once, on the first message type of its category met in sorted key order.
    ''' </summary>
    Private Sub displayDesignAlerts(ByVal tree As TreeList, ByVal multiScenNode As TreeListNode, ByVal scenPath As String)
        ' for spreadsheet outputs - sort the design alerts
        ' sort the design alerts by each node of each object
        Dim newDANode As TreeListNode = multiScenNode
        ' daNode starts as Nothing and is set only when a banner is appended. Each type's messages
        ' go under the most recently appended banner, so a type that matches no Case, or a
        ' category already bannered, reuses whatever banner came last; the grouping holds only
        ' while each category's types are adjacent in messageTypeEnum order.
        Dim daNode As TreeListNode
        Dim headerNotAdded As Boolean = True
        Dim daPipeNotAdded As Boolean = True
        Dim daJctNotAdded As Boolean = True
        Dim daPumpNotAdded As Boolean = True
        Dim daCompFanNotAdded As Boolean = True
        Dim daValveNotAdded As Boolean = True
        Dim daHeatExNotAdded As Boolean = True
        Dim daTankNotAdded As Boolean = True
        Dim daReservoirNotAdded As Boolean = True
        Dim daTransNotAdded As Boolean = True
        Dim daForceNotAdded As Boolean = True
        ' The Select Case groups the Min, MinSteady, Max and MaxSteady variants of each component
        ' into one banner.
        For Each msgtype As MessageMgr.messageTypeEnum In messages.Item(Output_Mod.warninglevelEnum.warninglevelDesignAlert).Keys
            Select Case msgtype
                Case messageTypeEnum.DAPipeMin, messageTypeEnum.DAPipeMinSteady, messageTypeEnum.DAPipeMax, messageTypeEnum.DAPipeMaxSteady
                    If daPipeNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Pipe Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daPipeNotAdded = False
                    End If
                Case messageTypeEnum.DAJctMin, messageTypeEnum.DAJctMinSteady, messageTypeEnum.DAJctMax, messageTypeEnum.DAJctMaxSteady
                    If daJctNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Junction Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daJctNotAdded = False
                    End If
                Case messageTypeEnum.DAPumpMin, messageTypeEnum.DAPumpMinSteady, messageTypeEnum.DAPumpMax, messageTypeEnum.DAPumpMaxSteady
                    If daPumpNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Pump Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daPumpNotAdded = False
                    End If
                Case messageTypeEnum.DACompFanMin, messageTypeEnum.DACompFanMinSteady, messageTypeEnum.DACompFanMax, messageTypeEnum.DACompFanMaxSteady
                    If daCompFanNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Compressor/Fan Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daCompFanNotAdded = False
                    End If
                Case messageTypeEnum.DAValveMin, messageTypeEnum.DAValveMinSteady, messageTypeEnum.DAValveMax, messageTypeEnum.DAValveMaxSteady
                    If daValveNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Valve Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daValveNotAdded = False
                    End If
                Case messageTypeEnum.DAHeatExMin, messageTypeEnum.DAHeatExMinSteady, messageTypeEnum.DAHeatExMax, messageTypeEnum.DAHeatExMaxSteady
                    If daHeatExNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Heat Exchanger Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daHeatExNotAdded = False
                    End If
                Case messageTypeEnum.DATankMin, messageTypeEnum.DATankMinSteady, messageTypeEnum.DATankMax, messageTypeEnum.DATankMaxSteady
                    If daTankNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Tank Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daTankNotAdded = False
                    End If
                Case messageTypeEnum.DAReservoirMin, messageTypeEnum.DAReservoirMinSteady, messageTypeEnum.DAReservoirMax, messageTypeEnum.DAReservoirMaxSteady
                    If daReservoirNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Reservoir Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daReservoirNotAdded = False
                    End If
                ' The WH types for pipes, general junctions, pumps and valves all share the one
                ' transient banner instead of their component banners.
                Case messageTypeEnum.DAPipeMinWH, messageTypeEnum.DAPipeMaxWH, messageTypeEnum.DAGenJctMinWH, messageTypeEnum.DAGenJctMaxWH, messageTypeEnum.DAPumpMinWH, messageTypeEnum.DAPumpMaxWH, messageTypeEnum.DAValveMinWH, messageTypeEnum.DAValveMaxWH
                    If daTransNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Transient Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daTransNotAdded = False
                    End If
                Case messageTypeEnum.DAForceMaxWH
                    If daForceNotAdded Then
                        daNode = tree.AppendNode(New Object() {"==== " & LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, "Force Design Alerts", "", "", "", "", "", "") & " ===="}, newDANode)
                        daForceNotAdded = False
                    End If
            End Select
            ' The True argument marks these calls as design alert output, where displayMsgs passes
            ' False.
            For Each msg As MsgMgrMessage In messages.Item(Output_Mod.warninglevelEnum.warninglevelDesignAlert).Item(msgtype)
                msg.display(tree, daNode, scenPath, True)

            Next
        Next
        tree.ExpandAll()
    End Sub

    ''' <summary>
    ''' The list box is emptied first, so repeated calls replace its contents rather than adding to
    ''' them.
    ''' </summary>
    Friend Sub displaySonicChoking(ByVal LocalListBox As ListBox)
        ' displays the sonic choking messages in the listobject
        LocalListBox.Items.Clear()
        ' Messages are added in ascending message type order, and within a type in the order they
        ' were stored.
        For Each msgtype As MessageMgr.messageTypeEnum In messages.Item(Output_Mod.warninglevelEnum.warninglevelSonicChoking).Keys
            For Each msg As MsgMgrMessage In messages.Item(Output_Mod.warninglevelEnum.warninglevelSonicChoking).Item(msgtype)
                msg.displayListBox(LocalListBox, "")

            Next
        Next
    End Sub

    Private ShowTooManyEventsDialog As Boolean = True
    Private LimitNumberOfEventsLoaded As Boolean = False
    Private EVENT_LIMIT As Integer = 20000

    ''' <summary>
    ''' Stores one event text for a junction at a time. MaxMesagesPerJct of -1 lifts the cap;
    ''' otherwise the event is kept only while the junction's NumTransientMessages is below the
    ''' maximum, and that count is read here but never changed by this method.
    ''' </summary>
    Friend Sub AddEvent(ByRef JctIndex As Integer, ByRef EventTime As Single, ByRef EventMessage As String)
        ' Adds discrete events to a list. For example: if a junction has a "valve closed" event at time 0.1, it would be stored as 0.1 -> junctionIndex -> message
        'Bug 434 MOCKUP buffering options for Trnsient Plots
        If ComponentData.OutputData.MaxMesagesPerJct = -1 OrElse GlobalDeclarations.JctObj(JctIndex).NumTransientMessages < ComponentData.OutputData.MaxMesagesPerJct Then

            ' Nested entries are created on demand. Times are exact Single keys, so 0.1 and a
            ' value that differs from it only in the last bit become separate entries, and the
            ' outer Dictionary keeps no time order.
            If Not EventList.ContainsKey(EventTime) Then EventList.Add(EventTime, New SortedDictionary(Of Integer, List(Of String)))
            If Not EventList.Item(EventTime).ContainsKey(JctIndex) Then EventList.Item(EventTime).Add(JctIndex, New List(Of String))
            ' The same text at the same time and junction is stored only once, so a repeated call
            ' adds nothing.
            If Not EventList.Item(EventTime).Item(JctIndex).Contains(EventMessage) Then EventList.Item(EventTime).Item(JctIndex).Add(EventMessage)

            ' With MaxMesagesPerJct 5 and NumTransientMessages 4, the guard passes (4 < 5) and 4
            ' equals 5 - 1, so the limit notice is appended right after the event text.
            If GlobalDeclarations.JctObj(JctIndex).NumTransientMessages = ComponentData.OutputData.MaxMesagesPerJct - 1 Then   'Bug 434 MOCKUP buffering options for Trnsient Plots
                ' The notice goes into the same list as the events, so whatever reads EventList
                ' shows it as an ordinary message at that time and junction.
                EventList.Item(EventTime).Item(JctIndex).Add("reached maximum number of allowed events")
            End If

        End If
    End Sub


    ' stores the discrete events on each object: time then sorted dictionary of each objectIndex (Jct, Pipe, etc) with msgs as a list to be added to the tree

End Class
