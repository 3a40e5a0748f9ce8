' Collects diagnostic messages for output, filed by warning level and then by message type, where
' each type holds an ordered list of MsgMgrMessage objects. addMessage is the entry point. It has
' buildMsg fill a new message and raises FORMOutput.WarningLevel for ordinary levels. It then
' places the message in its type's list in an order set by its output type, dropping smooth-form
' duplicates. Four counters split the stored total among design alerts, sonic choking, pulsation
' and all other levels, and each insert bumps one of them. A separate EventList holds event text
' keyed first by a Single and then by an Integer.
Partial Friend Class MessageMgr
    
    Private Const msgMgrVersion = 1
    
    ''' <summary>
    ''' The outer key is a Single and the inner sorted key an Integer, each leading to a list of
    ''' strings; TotalNumEvents counts inner keys, not strings.
    ''' </summary>
    Private EventList As Dictionary(Of Single, SortedDictionary(Of Integer, List(Of String)))

    ''' <summary>
    ''' Counts stored messages at every level except design alert, sonic choking and pulsation, so
    ''' recommendation-level messages are counted here too.
    ''' </summary>
    Private mvarNumMessages As Integer
    Private mvarNumDesignAlerts As Integer
    Private mvarNumSonicChoking As Integer
    Private mvarNumPulsationSummary As Integer

    Public Property NumMessages() As Integer
        Get
            Return mvarNumMessages
        End Get
        Set
            mvarNumMessages = Value
        End Set
    End Property

    Public ReadOnly Property AnyEvents As Boolean
        Get
            ' True as soon as any Single key exists, even if its inner dictionary is empty.
            Return EventList.Count > 0
        End Get
    End Property

    Friend ReadOnly Property TotalNumEvents As Integer
        Get
            ' Sums inner dictionary sizes: one key holding entries 1 and 2 plus another holding
            ' entry 5 gives 3, however many strings each list holds.
            Dim count As Integer = 0
            
            For Each key As Single In EventList.Keys
                count = count + EventList(key).Count
            Next key
            Return count
            
        End Get
    End Property

    Friend Function NumMessagesOfLevel(warningLevel As warninglevelEnum) As Integer
        ' Counts the message-type entries at this level, not the individual messages inside each
        ' type's list.
        Return messages(warningLevel).Count
    
    End Function
    Public Property NumDesignAlerts() As Integer
        Get
            Return mvarNumDesignAlerts
        End Get
        Set(Value As Integer)
            mvarNumDesignAlerts = Value
        End Set
    End Property

    Public Property NumSonicChoking() As Integer
        Get
            Return mvarNumSonicChoking
        End Get
        Set(Value As Integer)
            mvarNumSonicChoking = Value
        End Set
    End Property

    Public Property NumPulsationSummary() As Integer
        Get
            Return mvarNumPulsationSummary
        End Get
        Set(Value As Integer)
            mvarNumPulsationSummary = Value
        End Set
    End Property

    Friend Sub addMessage(msgType As messageTypeEnum, ByRef params As List(Of String), Optional refTo As Integer = -1, Optional transOrXTS As Boolean = False)
        ' Messages are ignored entirely while a scenario is being unarchived.
        If ScenarioMgr.ProcessingUnarchive Then
            Exit Sub
        End If

        'check for valid msgType
        If msgType > 346 Or msgType < 0 Then
            Exit Sub
        End If

        Dim msg As New MsgMgrMessage

        buildMsg(msg, msgType, params, refTo, transOrXTS)

        Dim msgwarningLevel As warninglevelEnum = msg.warningLevel

        ' The overall output level only ever rises here, and only for ordinary levels; design
        ' alerts, sonic choking, pulsation and recommendations are stored without affecting it.
        If msgwarningLevel > FORMOutput.WarningLevel AndAlso msgwarningLevel <> warninglevelEnum.warninglevelDesignAlert AndAlso msgwarningLevel <> warninglevelEnum.warninglevelSonicChoking AndAlso msgwarningLevel <> warninglevelEnum.warninglevelPulsation AndAlso msgwarningLevel <> warninglevelEnum.warninglevelRecommendation Then
            FORMOutput.WarningLevel = msgwarningLevel

        End If

        'store parameters: just keep a list of the messages at each level, and what we get back
        'needs to be reformatted each time depending on what's been turned on to show.
        msg.paramList = params
        msg.isTransient = transOrXTS
        'check the object type and add to messages accordingly

        Dim x As Integer

        ' Only bad-form and smooth-form messages whose type already has a list are inserted in
        ' place and return early; every other case falls through to start a list for the type.
        Select Case msg.outputType
            Case MsgMgrMessage.messageOutputTypeEnum.mtBadForm
                ' A bad-form message goes directly after the last existing one whose first objID
                ' equals refTo, keeping entries about the same object together.
                If messages(msgwarningLevel).ContainsKey(msgType) Then
                    Dim found As Boolean = False
                    'make position one less than last one, in case it's first one
                    Dim insertPosition As Integer = messages(msgwarningLevel)(msgType).Count - 1
                    For y As Integer = messages(msgwarningLevel)(msgType).Count - 1 To 0 Step -1
                        If messages(msgwarningLevel)(msgType).Item(y).objID(0) = refTo Then
                            found = True
                            insertPosition = y + 1
                            Exit For

                        End If
                    Next
                    ' With no match, ascending order by first objID is kept: the backward walk
                    ' stops at the first entry not larger than the new one. With IDs 2, 5, 9 and a
                    ' new 6 it stops at index 1, giving position 2 and order 2, 5, 6, 9; if all
                    ' are larger the loop ends at -1 and the message goes first.
                    If Not found Then
                        For insertPosition = messages(msgwarningLevel)(msgType).Count - 1 To 0 Step -1
                            If msg.objID(0) < messages(msgwarningLevel)(msgType)(insertPosition).objID(0) Then

                            Else
                                Exit For
                            End If
                        Next

                        insertPosition += 1
                        messages(msgwarningLevel)(msgType).Insert(insertPosition, msg)
                        ' Each insertion bumps exactly one counter, chosen by level as in the
                        ' other branches.
                        If msgwarningLevel = warninglevelEnum.warninglevelDesignAlert Then
                            NumDesignAlerts += 1
                        ElseIf msgwarningLevel = warninglevelEnum.warninglevelSonicChoking Then
                            NumSonicChoking += 1
                        ElseIf msgwarningLevel = warninglevelEnum.warninglevelPulsation Then
                            NumPulsationSummary += 1
                        Else
                            NumMessages += 1
                        End If
                    Else
                        messages(msgwarningLevel)(msgType).Insert(insertPosition, msg)
                        If msgwarningLevel = warninglevelEnum.warninglevelDesignAlert Then
                            NumDesignAlerts += 1
                        ElseIf msgwarningLevel = warninglevelEnum.warninglevelSonicChoking Then
                            NumSonicChoking += 1
                        ElseIf msgwarningLevel = warninglevelEnum.warninglevelPulsation Then
                            NumPulsationSummary += 1
                        Else
                            NumMessages += 1
                        End If
                    End If
                    Exit Sub
                End If
            Case MsgMgrMessage.messageOutputTypeEnum.mtSmoothForm, MsgMgrMessage.messageOutputTypeEnum.mtSmoothFormFixed
                If messages(msgwarningLevel).ContainsKey(msgType) Then
                    'don't add if there is already a message with that tag
                    For Each vmsg As MsgMgrMessage In messages(msgwarningLevel)(msgType)
                        ' A message whose tag matches an existing entry's first objID is dropped,
                        ' except at design-alert level, where repeats are kept.
                        If msgwarningLevel <> warninglevelEnum.warninglevelDesignAlert Then
                            If vmsg.objID(0) = refTo Then
                                Exit Sub
                            End If
                        End If
                    Next vmsg
                    'smoothform message - insert in list based on reftId (for arranging by streamnumber)

                    For x = messages(msgwarningLevel)(msgType).Count - 1 To 0 Step -1
                        If Math.Abs(msg.objID(0)) < Math.Abs(messages(msgwarningLevel)(msgType)(x).objID(0)) Then
                            Continue For
                        ElseIf Math.Abs(msg.objID(0)) = Math.Abs(messages(msgwarningLevel)(msgType)(x).objID(0)) Then
                            If msg.objID(0) < messages(msgwarningLevel)(msgType)(x).objID(0) Then
                                'put it in before
                                x -= 1
                            End If

                        End If
                        Exit For
                    Next
                    x = x + 1
                    messages(msgwarningLevel)(msgType).Insert(x, msg)
                    If msgwarningLevel = warninglevelEnum.warninglevelDesignAlert Then
                        NumDesignAlerts = NumDesignAlerts + 1
                    ElseIf msgwarningLevel = warninglevelEnum.warninglevelSonicChoking Then
                        NumSonicChoking = NumSonicChoking + 1
                    ElseIf msgwarningLevel = warninglevelEnum.warninglevelPulsation Then
                        NumPulsationSummary = NumPulsationSummary + 1
                    Else
                        NumMessages = NumMessages + 1
                    End If
                    Exit Sub
                End If
        End Select


        'it's not - add new type
        Dim newList As New List(Of MsgMgrMessage)
        newList.Add(msg)
        messages(msgwarningLevel).Add(msgType, newList)
        If msgwarningLevel = warninglevelEnum.warninglevelDesignAlert Then
            NumDesignAlerts = NumDesignAlerts + 1
        ElseIf msgwarningLevel = warninglevelEnum.warninglevelSonicChoking Then
            NumSonicChoking = NumSonicChoking + 1
        ElseIf msgwarningLevel = warninglevelEnum.warninglevelPulsation Then
            NumPulsationSummary = NumPulsationSummary + 1
        Else
            NumMessages = NumMessages + 1
        End If


    End Sub
End Class
