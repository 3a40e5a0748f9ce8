Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class MessageMgr

#Region "Data"
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////
    '/////////                    PRIVATE DATA AND METHODS
    '/////////
    '/////////                    Here is the instance data of the class which is
    '/////////                    accessible only from inside the methods of the class.
    '/////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////

#End Region 'Data

#Region "Output Accessors"
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////
    '/////////                    PUBLIC OUTPUT ACCESSORS AND METHODS
    '/////////
    '/////////                    Accessors and methods which change the data into a form
    '/////////                    which can be used by other components of the program.
    '/////////                    They may follow the C++ style, or they may be accessors
    '/////////                    (usually found in the Accessors Region of the file).
    '/////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
#Region "Pulsation Summary"
    ''' <summary>
    ''' Display the Pulsation warning status of all applicable objects in listbox.
    ''' </summary>
    ''' <param name="LocalListBox">The listbox on which to display the messages.</param>
    Friend Sub displayPulsationSummary(ByVal LocalListBox As System.Windows.Forms.ListBox)
        ' Throws if messages has no pulsation key. Existing list items are kept, and new items
        ' appear in message-type order from the SortedDictionary.
        For Each mt As MessageMgr.messageTypeEnum In messages(warninglevelEnum.warninglevelPulsation).Keys
            For Each m As MsgMgrMessage In messages(warninglevelEnum.warninglevelPulsation)(mt)
                Call m.displayListBox(LocalListBox, "")
            Next m
        Next mt
    End Sub
#End Region

#Region "Events Output"
    ''' <summary>
    ''' Never prompts. It applies the cap from whatever LimitNumberOfEventsLoaded holds, which the
    ''' by-time view's dialog sets.
    ''' </summary>
    Friend Sub displayEventMessagesByJunction(ByVal tree As DevExpress.XtraTreeList.TreeList)
        Dim JctList As New SortedDictionary(Of Integer, List(Of String)) 'This is a dummy event list that is ordered by junction rather than time.

        'We need to find the total number of events so that we can use it to determine when to stop displaying events.
        Dim TotalNumEvents As Integer = MessageManager.TotalNumEvents
        Dim EventCount As Integer = 0

        'Sort the events by time into the JctList ordered by junction number.
        Dim Time As Single
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Junction As JunctionCommon
        Dim JunctionName As String
        ' All events are formatted and regrouped here before any cap applies. The cap limits only
        ' the tree nodes added below.
        For Each Time In EventList.Keys
            Dim TimeText As String
            If OutputData.TimeFormatIndex = 0 Then
                ' Event times are held in seconds and converted to the chosen unit only for
                ' display.
                Dim ConvTime As Single = Time * Units_Mod.Convert_From_seconds(OutputData.TimeFormat)
                TimeText = CommonNumbers.FormattedNumber(ConvTime, ConvTime, ConvTime, OutputData.Digits)
            Else
                TimeText = GetSpecialTimeFormatString(Time, OutputData.TimeFormatIndex)
            End If
            For Each key As Integer In EventList(Time).Keys
                Dim Number As Integer = JctObj(key).Number
                If Not JctList.ContainsKey(Number) Then
                    JctList.Add(Number, New List(Of String))
                End If
                For Each eventMsg As String In EventList(Time)(key)
                    ' The unit name is appended only for plain numeric times. The special formats
                    ' carry no suffix here.
                    JctList(Number).Add(eventMsg & " at " & TimeText & If(OutputData.TimeFormatIndex = 0, " " & OutputData.TimeFormat, ""))
                Next
            Next
        Next

        'Loop through the JctList and add it to the tree.
        NewNode = Nothing
        For Each jct As Integer In JctList.Keys
            ' jct is the junction Number from the grouping above, so it must be a tag that
            ' JctIndexFromTag accepts.
            Junction = JctObj(Workspace_Mod.JctIndexFromTag(jct))
            JunctionName = Junction.NumberAndName(True, 1, False)
            ' The count in the heading covers all events for the junction, even when the cap cuts
            ' its children short. Only counts above one get the plural.
            Dim JctEventsNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tree.AppendNode({JunctionName & " - " & JctList(jct).Count & " event" & If(JctList(jct).Count > 1, "s", "")}, NewNode)
            For Each event1 As String In JctList(jct)
                tree.AppendNode({event1}, JctEventsNode)
                EventCount += 1
                ' Checked after appending, so at most EVENT_LIMIT events are shown. With a limit of
                ' 1000 the note reports TotalNumEvents - 1000. The note
                ' goes at root level, not under the junction.
                If LimitNumberOfEventsLoaded And EventCount >= EVENT_LIMIT Then
                    tree.AppendNode({"and " & TotalNumEvents - EventCount & " more unshown events."}, NewNode)
                    Exit For
                End If
            Next

            ' Repeats the test so the junction loop is left as well.
            If LimitNumberOfEventsLoaded And EventCount >= EVENT_LIMIT Then
                Exit For
            End If
        Next
    End Sub
    Friend Sub displayEventMessagesByTime(ByVal tree As DevExpress.XtraTreeList.TreeList)
        Dim NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim TotalNumEvents As Integer = MessageManager.TotalNumEvents
        ' The prompt appears only when the total exceeds EVENT_LIMIT and has not been suppressed.
        ' Otherwise LimitNumberOfEventsLoaded keeps whatever value it last had.
        If TotalNumEvents > EVENT_LIMIT And ShowTooManyEventsDialog Then
            Dim MsgBox As New General_MsgBox_DoNotShowCheckbox
            MsgBox.Text = "Large Number of Events"
            MsgBox.LBL_Question.Text = "A very large number of Event messages were generated by the run. It may take a long time to load all of the Events. Would you like to limit the number of Events shown to decrease Output loading time?" & vbNewLine & vbNewLine & "Note: The number of generated Events can also be limited in Output Control."
            MsgBox.ToolTip1.SetToolTip(MsgBox.BTN_Yes, "Only load the first " & EVENT_LIMIT & " Events.")
            MsgBox.ToolTip1.SetToolTip(MsgBox.BTN_No, "Load all Events - this may take a while.")
            Dim Result As DialogResult = MsgBox.ShowDialog()
            ' Only Yes turns the cap on. No, or closing the dialog, loads every event.
            LimitNumberOfEventsLoaded = Result = DialogResult.Yes
            ' Ticking the box stops later prompts but keeps this answer for later loads in both
            ' views.
            ShowTooManyEventsDialog = Not MsgBox.CHK_DoNotShowAgain.Checked
        End If

        Dim EventCount As Integer = 0
        'Find the longest time string.
        Dim MaxLen As Integer = 0
        Dim FormattedTimeStr As Integer
        For Each Time As Single In EventList.Keys
            FormattedTimeStr = CommonNumbers.FormattedNumber(Time, Time, Time, OutputData.Digits).Length
            If FormattedTimeStr > MaxLen Then MaxLen = FormattedTimeStr
            If LimitNumberOfEventsLoaded Then
                EventCount += 1
                If EventCount > EVENT_LIMIT Then Exit For
            End If
        Next

        ' The loop above counted time keys, not events, so the count restarts here.
        EventCount = 0
        MaxLen += 1

        For Each Time As Single In EventList.Keys
            Dim TimeText As String
            If OutputData.TimeFormatIndex = 0 Then
                Dim ConvTime As Single = Time * Units_Mod.Convert_From_seconds(OutputData.TimeFormat)
                TimeText = CommonNumbers.FormattedNumber(ConvTime, ConvTime, ConvTime, OutputData.Digits)
            Else
                TimeText = GetSpecialTimeFormatString(Time, OutputData.TimeFormatIndex)
            End If

            For Each key As Integer In EventList(Time).Keys
                Dim Message As Object
                ' Built once per junction and time step, and shared by each event message at that
                ' point. The tab separates the time from the junction.
                Message =
                    TimeText &
                    If(OutputData.TimeFormatIndex = 0, " " & OutputData.TimeFormat & ": ", " : ") &
                    vbTab & JctObj(key).NumberAndName(True, 1, False)

                For Each EventMessage As String In EventList(Time)(key)
                    tree.AppendNode({Message & " " & EventMessage}, NewNode)
                    EventCount += 1
                Next
            Next

            ' Tested only after a whole time step, so every event at the step that crosses the cap
            ' is shown. With a limit of 1000, 990 events shown and 30 at the next time, 1020 are
            ' shown before the note.
            If LimitNumberOfEventsLoaded And EventCount > EVENT_LIMIT Then
                tree.AppendNode({"and " & TotalNumEvents - EventCount & " more unshown events."}, NewNode)
                Exit For
            End If
        Next
    End Sub

    Private Function GetSpecialTimeFormatString(ByVal Time As Single, ByVal FormatIndex As Integer) As String
        ' Any index other than 1, 2 or 3 falls off the Select and returns Nothing.
        Select Case OutputData.TimeFormatIndex
            Case 1
                Return Common_Mod.TimeDisplay(Time, False, False, -10, TransientControl.StopTimeSeconds)
            Case 2
                Return Common_Mod.TimeDisplay(Time, True, False, -10, TransientControl.StopTimeSeconds)
            Case 3
                Return Common_Mod.TimeDisplay(Time, True, True, -10, TransientControl.StopTimeSeconds)
        End Select
    End Function
#End Region

#End Region 'Output Accessors

#Region "Save and Load Messages"
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////
    '/////////                    SAVE AND LOAD MESSAGES
    '/////////
    '/////////                    The following property and methods are accessors used for
    '/////////                    saving and loading message data into the project file.
    '/////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
#Region "Save messages"
    ''' <summary>
    ''' Save the messages to a list of strings for archiving purposes. Each message has all of its members saved into the list.
    ''' </summary>
    ''' <param name="archive">The list that stores the messages for archiving.</param>
    ''' <remarks>This stores the message for archiving in the project file. This is called from the Project_Mod.archiveWrite() method.</remarks>
    Friend Sub saveMsgs(ByRef archive As List(Of String))
        Dim paramArchive As List(Of String) = New List(Of String) From {"|"}
        ' Every warning level from Info to Pulsation by enum value must have a key in messages, or
        ' the lookup throws.
        For wl As warninglevelEnum = warninglevelEnum.warninglevelInfo To warninglevelEnum.warninglevelPulsation
            For Each mt As messageTypeEnum In messages(wl).Keys
                For Each m As MsgMgrMessage In messages(wl)(mt)
                    Dim MessageStr As StringBuilder = New StringBuilder
                    ' Record layout is version|msgType name|param count|params...|objID|transient
                    ' flag, with no trailing delimiter. Two params "a" and "b" with objID 5 give
                    ' 1|<type>|2|a|b|5|<flag>, which is seven tokens.
                    MessageStr.Append(1 & "|")                      'version - always start with message version.
                    ' The type is stored by name, so renaming an enum member stops older archives
                    ' from parsing it.
                    MessageStr.Append(m.msgType.ToString() & "|")   'msgType
                    MessageStr.Append(m.paramList.Count & "|")      'paramList.count
                    For Each s As String In m.paramList             'paramList(each)
                        ' "|" is the field delimiter, so it is replaced in parameters. s is a
                        ' local copy, so the stored parameter keeps its pipe.
                        s = s.Replace("|", " ")
                        MessageStr.Append(s & "|")
                    Next s
                    MessageStr.Append(m.objID(0) & "|")             'objID
                    ' Skip objID(1) because it was never used
                    MessageStr.Append(CommonNumbers.CBooleanWrite(m.isTransient))   'istransient 
                    ' Skip multiObjFgmntSkip because it should never be saved
                    ' Skip srcloc because it is either nothing or it requires locations to already be loaded. We will calculate this when needed.
                    archive.Add(MessageStr.ToString)
                Next m
            Next mt
        Next wl
    End Sub
#End Region

#Region "Load messages"
    ''' <summary>
    ''' Load the messages into the list from an archived list of strings.
    ''' </summary>
    ''' <param name="archive">The list that stores the messages for archiving.</param>
    ''' <remarks>This loads archived messages from the project file. Called from Project_Mod.archiveOpenProject.</remarks>
    Friend Sub loadMsgs(ByRef archive As List(Of String))
        'Clear the message data.
        Clear()

        For Each item As String In archive
            'Parse the message
            Dim tokens() As String = item.Split(CChar("|"))
            ' Variables for all tokens so we can check all values in message.
            Dim archiveMessageVersion As Integer
            ' Enum.TryParse resets this to the enum's zero value when the name is not recognised,
            ' so the -1 does not survive a failed parse.
            Dim EventMgrMessageType As messageTypeEnum = -1
            Dim parameterCount As Integer
            Dim intextEndIndex As Integer
            Dim paramList As New List(Of String)
            ' objID and isTransient keep these defaults (-1 and False) when their tokens are
            ' missing or objID is not an integer.
            Dim objID As Integer = -1
            Dim isTransient As Boolean = False

            ' Read the version of the message
            archiveMessageVersion = Integer.Parse(tokens(0))

            ' *** All versions must subsequently load: msgType, versionParams.Count and paramList objects in the same manner. ***

            ' Read the message type
            [Enum].TryParse(tokens(1), EventMgrMessageType)

            ' Read the number of parameters.
            parameterCount = Integer.Parse(tokens(2))

            ' Get the last index of the parameters.
            intextEndIndex = parameterCount + 3

            ' Add all of the params to the list.
            For i As Integer = 3 To intextEndIndex - 1
                ' Parameters occupy tokens 3 to count + 2, objID follows at count + 3, and the
                ' flag at count + 4. A count larger than the tokens present throws
                ' IndexOutOfRangeException here.
                paramList.Add(tokens(i))
            Next i


            ' Read the object ID
            If intextEndIndex >= 0 AndAlso intextEndIndex < tokens.Length AndAlso Integer.TryParse(tokens(intextEndIndex), objID) Then
                objID = Integer.Parse(tokens(intextEndIndex))
            End If

            ' Skip an index since we read that objid
            ' Read whether message is transient
            If intextEndIndex + 1 >= 0 AndAlso intextEndIndex + 1 < tokens.Length Then
                isTransient = CommonNumbers.CBoolean(tokens(intextEndIndex + 1))
            End If

            'Add the message to the list.
            addMessage(EventMgrMessageType, paramList, objID, isTransient)
        Next item
    End Sub
#End Region

    Friend Sub loadEvents(ByRef JctTags(,) As Integer, ByRef Events(,) As String)
        If JctTags Is Nothing OrElse Events Is Nothing Then
            Return
        End If
        Dim NumEvents As Integer
        ' Assumes both arrays have rows 0 and 1 and use columns from 1. For example, bounds (1,
        ' 50) give Length 102, so 102 / 2 - 1 = 50 events.
        NumEvents = JctTags.Length / 2 - 1
        ' Counts are reset for every junction so that reloading does not add to earlier totals.
        For i As Integer = 1 To MaxJctIndex
            JctObj(i).NumTransientMessages = 0
        Next i

        EventList.Clear()
        For i As Integer = 1 To NumEvents
            ' A parse failure skips only that event. It is written to the console and the loop
            ' goes on.
            Try
                Dim FullMessage As String

                Dim Tag As Integer = JctTags(1, i)
                Dim JctIndex As Integer = JctIndexFromTag(Tag)
                FullMessage = Events(1, i)
                ' The first empty entry ends loading, and later columns are not read.
                If FullMessage Is Nothing Then
                    Exit For
                End If
                ' Everything before the last colon is the event text and the last segment holds
                ' the time value, so inner colons are rejoined below. For example "(12) Valve
                ' opened at: 1.25 sec" splits into "(12) Valve opened at" and " 1.25 sec", giving
                ' text "Valve opened" and time 1.25.
                Dim FullMsgSplit() As String = FullMessage.Split(CChar(":"))
                Dim Msg As String = ""
                'Remove the junction tag from the message since we have it. We need to keep any other colons since it may be part of
                'the valve name (ie. control valve FCV200:1).
                For j As Integer = 0 To FullMsgSplit.Length - 2
                    ' Only the first segment carries the junction prefix. It is cut after the first
                    ' ")", or else after the last occurrence of the tag digits.
                    If j = 0 Then
                        If FullMsgSplit(j).Contains(")") Then
                            FullMsgSplit(j) = FullMsgSplit(j).Substring(FullMsgSplit(j).IndexOf(")") + 1).Trim
                        Else
                            FullMsgSplit(j) = FullMsgSplit(j).Substring(FullMsgSplit(j).LastIndexOf(CStr(Tag)) + Tag.ToString.Length).Trim
                        End If
                    End If
                    Msg &= If(j = 0, "", ":") & FullMsgSplit(j).Trim
                Next j
                ' Drops the final "at" and the space before it. Text with no "at" throws, and the
                ' Catch below skips the event.
                Dim JctName As String = Msg.Substring(0, Msg.LastIndexOf("at") - 1)
                Dim FreqString As String = FullMsgSplit(FullMsgSplit.Length - 1).Trim
                ' The value ends at the first space, so the last segment must be a number, a
                ' space, then the unit. CSng parses with the current culture.
                Dim Freq As Single = CSng(FreqString.Substring(0, FreqString.IndexOf(" ")))
                ' Counted only after the text has parsed, so skipped events are not counted.
                JctObj(JctIndex).NumTransientMessages += 1
                Call AddEvent(JctIndex, Freq, JctName)
            Catch ex As Exception
                Console.WriteLine("Failed to add event message:" & i & AddParen(Events(1, i), False))
            End Try
        Next
    End Sub

    Friend Sub CopyMeFrom(OtherMsgManager As MessageMgr)
        Dim Archive As New List(Of String)
        ' Messages are copied by round-tripping through the archive text, so only archived fields
        ' survive. objID(1), multiObjFgmntSkip and srcloc are not carried over, and "|" in a
        ' parameter becomes a space.
        OtherMsgManager.saveMsgs(Archive)
        'Copy the event list into the new message manager.
        Try
            ' A failure while copying events is swallowed, and the messages are still loaded
            ' afterwards.
            EventList.Clear()
            For Each Time As Single In OtherMsgManager.EventList.Keys
                EventList.Add(Time, New SortedDictionary(Of Integer, List(Of String)))
                For Each JctIndex As Integer In OtherMsgManager.EventList(Time).Keys
                    'Because List(of String) is a class, we need to copy the list to a new list instead of setting the value equal.
                    'Otherwise the two lists will be identical in the two message managers.
                    EventList(Time).Add(JctIndex, New List(Of String)(OtherMsgManager.EventList(Time)(JctIndex)))
                Next
            Next
        Catch ex As Exception

        End Try

        loadMsgs(Archive)
    End Sub

#End Region

#Region "Debug"
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////
    '/////////                    DEBUGGING
    '/////////
    '/////////                    These methods are only used in debugging the program. They
    '/////////                    may be called from places which are normally inaccessible,
    '/////////                    but need to be called for the debugging purpose.  They
    '/////////                    should do nothing unless a particular point has been reached
    '/////////                    in the code.  Dbg stops all processing to display their
    '/////////                    information for a check, and Dbg2 overwrites itself both
    '/////////                    because of space restrictions as well as to allow program
    '/////////                    operation such as gauging the amount of time that has elapsed
    '/////////                    at different calling points.
    '/////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////////////////////////////////////////////////////////////////////////////////
    Friend Sub dbgDisplay()
        Dim fs As New IO.StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\msgmgrtest.txt")
        Dim continueFlag As Boolean = False
        'Process from highest to lowest warning level.
        For wl As warninglevelEnum = warninglevelEnum.warninglevelError To warninglevelEnum.warninglevelInfo Step -1
            continueFlag = False 'Used to track if a newline should be printed due to filtering.
            If wl = warninglevelEnum.warninglevelCaution AndAlso skipCautions Then
                'Do nothing. Skip the warning level.
            ElseIf wl = warninglevelEnum.warninglevelInfo AndAlso skipInfos Then
                'Do nothing. Skip the warning level. 
            Else
                'Add certain sort keys.
                Dim jct As New List(Of MsgMgrMessage)
                Dim pipe As New List(Of MsgMgrMessage)
                Dim misc As New List(Of MsgMgrMessage)

                'Keep track of the msgmgr messagetype
                Dim currentMT As messageTypeEnum
                'Sort the message types and output them.
                For Each mt As messageTypeEnum In messages(wl).Keys
                    'Add the message type to the associated structure
                    If moList.Contains(mt) Then
                        ' Types in moList are merged: the first message is the base, and later
                        ' ones add their fragments from multiObjFgmntSkip on.
                        Dim newMessage As New MsgMgrMessage
                        Dim firstLoop As Boolean = True
                        'Append all objects
                        For Each m As MsgMgrMessage In messages(wl)(mt)
                            If firstLoop Then
                                newMessage = m
                                firstLoop = False
                            Else
                                For fragmentIndex As Integer = m.multiObjFgmntSkip To m.msgFragments.Count - 1
                                    newMessage.msgFragments.Add(m.msgFragments(fragmentIndex))
                                Next
                            End If
                        Next
                        ' The merged message is filed by the first message's objtype.
                        If newMessage.objtype = ComponentData.objtypesEnum.objtypeJct Then
                            jct.Add(newMessage)
                        ElseIf newMessage.objtype = ComponentData.objtypesEnum.objtypePipe Then
                            pipe.Add(newMessage)
                        Else
                            misc.Add(newMessage)
                        End If
                    Else
                        For Each m As MsgMgrMessage In messages(wl)(mt)
                            If m.objtype = ComponentData.objtypesEnum.objtypeJct Then
                                jct.Add(m)
                            ElseIf m.objtype = ComponentData.objtypesEnum.objtypePipe Then
                                pipe.Add(m)
                            Else
                                misc.Add(m)
                            End If
                        Next
                    End If
                Next

                'Print the messages.
                currentMT = -1
                ' currentMT starts at -1, meaning no type yet, so no blank line precedes the first
                ' message. It carries across the jct, pipe and misc lists.
                For Each m As MsgMgrMessage In jct
                    If m.msgType <> currentMT And currentMT <> -1 Then
                        'New message type. Add a new blank line.
                        fs.WriteLine()
                        currentMT = m.msgType
                    ElseIf m.msgType <> currentMT Then
                        currentMT = m.msgType
                    End If
                    fs.WriteLine(m.dbgDisplay)
                    continueFlag = True
                Next

                For Each m As MsgMgrMessage In pipe
                    If m.msgType <> currentMT And currentMT <> -1 Then
                        'New message type. Add a new blank line.
                        fs.WriteLine()
                        currentMT = m.msgType
                    ElseIf m.msgType <> currentMT Then
                        currentMT = m.msgType
                    End If
                    fs.WriteLine(m.dbgDisplay)
                    continueFlag = True
                Next

                For Each m As MsgMgrMessage In misc
                    If m.msgType <> currentMT And currentMT <> -1 Then
                        'New message type. Add a new blank line.
                        fs.WriteLine()
                        currentMT = m.msgType
                    ElseIf m.msgType <> currentMT Then
                        currentMT = m.msgType
                    End If
                    fs.WriteLine(m.dbgDisplay)
                    continueFlag = True
                Next

                'Add a newline in between warning levels to denote a difference.
                If continueFlag Then
                    ' Two blank lines and a flush are written only when this level wrote
                    ' something.
                    fs.WriteLine()
                    fs.WriteLine()
                    fs.Flush()
                End If
            End If
        Next wl
        fs.Close()
    End Sub
    ''' <summary>
    ''' Dump all the message into a text file format ready to save as a CSV and read the archive string data into a spreadsheet.
    ''' </summary>
    Friend Sub dbgSaveMessages()
        Dim fs As New IO.StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\msgmgrsavetest.txt")
        ' Only levels between Info and Critical by enum value are written.
        For wl As warninglevelEnum = warninglevelEnum.warninglevelInfo To warninglevelEnum.warninglevelCritical
            'Sort the message types and output them.
            For Each mt As messageTypeEnum In messages(wl).Keys
                For Each m As MsgMgrMessage In messages(wl)(mt)
                    Dim MessageStr As StringBuilder = New StringBuilder
                    ' Comma form of the saveMsgs record, but with msgType as its number.
                    ' Parameters are not escaped, so a comma in one shifts the later columns.
                    MessageStr.Append(1 & ",")
                    MessageStr.Append(CInt(m.msgType) & ",")
                    MessageStr.Append(m.paramList.Count & ",")
                    For Each s As String In m.paramList
                        MessageStr.Append(s & ",")
                    Next s
                    MessageStr.Append(m.objID(0) & ",")
                    MessageStr.Append(CommonNumbers.CBooleanWrite(m.isTransient) & ",")
                    fs.WriteLine(MessageStr.ToString)
                Next m
            Next mt
        Next wl
        fs.Close()
    End Sub

    Friend Sub dbgDumpAllMessages()
        Dim fs As New IO.StreamWriter(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\messageDump.txt")
        ' Sample parameters let each message type be built without real objects, with -1 as the
        ' object ID.
        Dim objstr As New List(Of String) From {"1", "2", "3", "4", "5", "6"}

        ' MSG_LAST ends the range and is not itself built. This relies on the types in between
        ' being contiguous values.
        For i As Integer = MessageMgr.messageTypeEnum.UnknownMessage To MessageMgr.messageTypeEnum.MSG_LAST - 1
            Dim m As MsgMgrMessage = New MsgMgrMessage
            buildMsg(m, CType(i, MessageMgr.messageTypeEnum), objstr, -1, False)
            fs.Write(m.dbgDisplay())
            fs.Write(vbNewLine & vbNewLine)
        Next i
        fs.Close()
    End Sub

    'Dump strings generated from all of the messages into a tree.
    Friend Sub dbgDumpIntoTree(ByVal tree As DevExpress.XtraTreeList.TreeList)
        Dim objstr As New List(Of String) From {"xxxx", "yyyy", "zzzz", "rrrr", "ssss", "tttt"}
        Dim numNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

        'Add nodes per issue type
        Dim infoNode As DevExpress.XtraTreeList.Nodes.TreeListNode = New DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim cautionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = New DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim recommendationNode As DevExpress.XtraTreeList.Nodes.TreeListNode = New DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim warningNode As DevExpress.XtraTreeList.Nodes.TreeListNode = New DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim criticalNode As DevExpress.XtraTreeList.Nodes.TreeListNode = New DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim errorNode As DevExpress.XtraTreeList.Nodes.TreeListNode = New DevExpress.XtraTreeList.Nodes.TreeListNode
        infoNode = tree.AppendNode(New Object() {"INFORMATION"}, numNode)
        cautionNode = tree.AppendNode(New Object() {"CAUTION"}, numNode)
        recommendationNode = tree.AppendNode(New Object() {"RECOMMENDATION"}, numNode)
        warningNode = tree.AppendNode(New Object() {"WARNING"}, numNode)
        criticalNode = tree.AppendNode(New Object() {"CRITICAL WARNING"}, numNode)
        errorNode = tree.AppendNode(New Object() {"ERROR"}, numNode)

        For i As Integer = MessageMgr.messageTypeEnum.UnknownMessage To MessageMgr.messageTypeEnum.MSG_LAST - 1
            Dim m As New MsgMgrMessage
            buildMsg(m, CType(i, MessageMgr.messageTypeEnum), objstr, -1, False)
            ' Levels not listed here, such as pulsation, are built but not added to the tree.
            Select Case m.warningLevel
                Case warninglevelEnum.warninglevelInfo
                    m.display(tree, infoNode, "", False)
                Case warninglevelEnum.warninglevelCaution
                    m.display(tree, cautionNode, "", False)
                Case warninglevelEnum.warninglevelRecommendation
                    m.display(tree, recommendationNode, "", False)
                Case warninglevelEnum.warninglevelWarning
                    m.display(tree, warningNode, "", False)
                Case warninglevelEnum.warninglevelCritical
                    m.display(tree, criticalNode, "", False)
                Case warninglevelEnum.warninglevelError
                    m.display(tree, errorNode, "", False)
            End Select
        Next i
        tree.ExpandAll()
    End Sub
    ''' <summary>
    ''' Get all messages for a specific type (regardless of object index) and sends them back in a list of strings.
    ''' </summary>
    Friend Sub GetAllMessages(MessageEnum As messageTypeEnum, ByRef MessagesToReturn As List(Of String))
        Dim m As MsgMgrMessage
        For Each status As warninglevelEnum In [Enum].GetValues(GetType(warninglevelEnum))
            ' Levels or types with no entry are skipped. Results are appended to the caller's
            ' list, which is not cleared.
            If messages.ContainsKey(status) AndAlso messages(status).ContainsKey(MessageEnum) Then
                For Each m In messages(status)(MessageEnum)
                    MessagesToReturn.Add(m.ToString)
                Next
            End If
        Next status
    End Sub
    ''' <summary>
    ''' Get all messages and send them back in list of strings.
    ''' </summary>
    Friend Sub GetAllMessages(ByRef MessagesToReturn As List(Of String))
        Dim m As MsgMgrMessage
        For Each status As warninglevelEnum In [Enum].GetValues(GetType(warninglevelEnum))
            'See if there are any messages of that warning level
            If messages.ContainsKey(status) Then
                'Get ALL the messages from all mt's.
                For Each mt As List(Of MsgMgrMessage) In messages(status).Values
                    For Each m In mt
                        ' Each line is prefixed with its level text. Levels come in enum value
                        ' order from Enum.GetValues.
                        MessagesToReturn.Add(GetWarningLevelText(status) & ": " & m.ToString)
                    Next
                Next mt
            End If
        Next status
    End Sub

    Friend Function GetAllMessages(MessageEnum As MessageMgr.messageTypeEnum) As List(Of String)
        Dim messageList As New List(Of String)
        GetAllMessages(MessageEnum, messageList)
        Return messageList
    End Function
    Friend Function GetAllMessages() As List(Of String)
        Dim messageList As New List(Of String)
        GetAllMessages(messageList)
        Return messageList
    End Function

#End Region

End Class
