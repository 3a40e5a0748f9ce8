' Builds one junction's stored scenario record by reading a scenario record and its parent record
' together, one field at a time, and appending the chosen or compared value of each field to a
' comma-separated result. BuildJctScenarioData reads fields with GetStringData and GetIntegerData.
' It passes each pair to CompareDataString or to the counter, variable-length and add/delete
' helpers, and for ActionType 4 reports each slot whose value came from the scenario through
' AllJctTypeObj.SetDataOrigin. After the common fields it hands both strings, at the offsets
' reached, to a builder on AllJctTypeObj chosen by junction type, and appends that builder's text.
' Each offset moves only as fields are read from its own string, so the order and conditions of
' the reads must follow that string's layout, or every later field is misread.
Partial Friend Class ScenarioManager

#Region " Build Data "

    ''' <summary>
    ''' Returns the merged record, built in the function-name variable BuildJctScenarioData, by
    ''' reading ScenarioString and ParentString from 1-based offsets that each advance past the
    ''' fields read from their own string. ActionType selects the behaviour: 3 skips the common
    ''' fields, 4 also reports scenario-sourced slots, 1 and 4 get the type recheck and the clean
    ''' zero-length case for slot 45, and 2 returns an empty string when nothing differs from the
    ''' parent. All parameters are ByRef, but the body here never assigns to them.
    ''' </summary>
    Friend Function BuildJctScenarioData( _
                    ByRef ActionType As Int32, _
                    ByRef ParentString As String, _
                    ByRef ScenarioString As String, _
                    Optional ByRef ScenarioName As String = "") As String

        ' When EXE_Mode is set, a failing statement is skipped and execution goes on with the next
        ' one, so a malformed or short string yields a partial record instead of an exception.
        ' Without EXE_Mode, errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        ' OldJunction and NewJunction hold the field just read from the scenario and from the
        ' parent, and are reused for every slot. After the type dispatch below, OldJunction holds
        ' the builder's output instead.
        Dim OldJunction As String
        Dim NewJunction As String
        Dim ScenarioDataLength As Int32
        Dim ParentDataLength As Int32
        ' OldCounterIndex and CounterIndex are handed to SetCounterFieldInfo at slot 4, then to
        ' CompareVariableDataString for slot 5 and to the type builders. ActionType 3 sets both to
        ' 0.
        Dim OldCounterIndex As Int32
        Dim CounterIndex As Int32
        ' SepChar is passed unchanged to every read helper and is never changed in this method.
        Dim SepChar As Int32 = 0
        ' Both offsets are 1-based character positions, as the Substring calls for slot 45 show by
        ' subtracting 1, and they start at the first field.
        Dim NewScenarioOffset As Int32 = 1
        Dim ParentOffset As Int32 = 1
        ' Every field is appended onto this empty start. For ActionType 3 the result holds only
        ' what the type builder appends later.
        BuildJctScenarioData = ""
        ' ScenarioNumConfig and ParentNumConfig are set by each read for the field just read and
        ' are handed to CompareDataString. Several branches overwrite them with 0, 1 or -1 when
        ' they substitute or skip a field.
        Dim ScenarioNumConfig As Int32
        Dim ParentNumConfig As Int32
        Dim OldJunctype As Int32
        Dim ParentJctType As Int32
        Dim DataSource As datasourceEnum
        ' DataOrigin starts as parent and is passed to every compare helper. At the end it decides
        ' whether an ActionType 2 record is kept.
        Dim DataOrigin As datasourceEnum = datasourceEnum.datasourceParent
        Dim JunctionDataSource As datasourceEnum
        Dim SlotNumber As Int32
        Dim ScenarioNumPersCounters As Int32
        Dim OldSubCounters As Int32
        Dim NewSubCounters As Int32
        Dim OldNumDesc As Int32
        Dim NumDesc As Int32
        Dim ScenarioNumPers As Int32
        Dim ParentNumPers As Int32
        Dim MaxNumPers As Int32
        ' DiffJct is set when the scenario's descriptor count differs from JctDataAppNum, and it
        ' triggers the icon reset at slot 10.
        Dim DiffJct As Boolean = False
        Dim Offset As Int32
        Dim TempNum As Int32
        Dim NumIcons As Int32
        ' DiffFlag is set at slot 22 and governs the overrides at slots 23 and 24.
        Dim DiffFlag As Boolean
        Dim NewIndex As Int32

        Select Case ActionType
            ' ActionType 3 reads none of the common fields. Both offsets start at 2 and the
            ' counters are 0, while OldJunctype, OldNumDesc and the person counts keep their
            ' default of 0 for the type check and dispatch below.
            Case 3
                NewScenarioOffset = 2
                ParentOffset = 2
                OldCounterIndex = 0
                CounterIndex = 0
            Case Else
                ' The first field of each string is the junction type. The scenario's text becomes
                ' the first output field unchanged.
                GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)

                ' OldJunctype selects the type builder below. ParentJctType is used only as the
                ' fallback in the type recheck near the end.
                OldJunctype = CInteger(OldJunction, False)
                BuildJctScenarioData = OldJunction
                ParentJctType = CInteger(NewJunction, False)

                ' The second field is read from both strings to keep the offsets in step, but only
                ' the scenario's text is appended, without any comparison.
                GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)

                BuildJctScenarioData = BuildJctScenarioData & "," & OldJunction

                ' Field three is the descriptor count. The parent's NumDesc is used only as an
                ' argument to the type builders.
                GetIntegerData(ScenarioString, NewScenarioOffset, SepChar, OldNumDesc, ScenarioNumConfig)
                GetIntegerData(ParentString, ParentOffset, SepChar, NumDesc, ParentNumConfig)

                ' A missing or zero scenario count is written out as AllJctTypeObj.JctDataAppNum.
                ' OldNumDesc keeps the value actually read, so the later OldNumDesc tests still
                ' see 0.
                If OldNumDesc > 0 Then
                    BuildJctScenarioData = BuildJctScenarioData & "," & ToSTR(OldNumDesc)
                Else
                    BuildJctScenarioData = BuildJctScenarioData & "," & ToSTR(AllJctTypeObj.JctDataAppNum)
                End If

                ' The raw scenario count is compared here, so a 0 count sets DiffJct whenever
                ' JctDataAppNum is nonzero.
                If OldNumDesc <> AllJctTypeObj.JctDataAppNum Then DiffJct = True

                ' Field four is the person count. The output takes the larger of the two counts,
                ' ties going to the scenario's value. Example: scenario 1 and parent 3 write "3"
                ' and set MaxNumPers to 3, which later opens the block that needs 2 or more
                ' persons.
                GetIntegerData(ScenarioString, NewScenarioOffset, SepChar, ScenarioNumPers, ScenarioNumConfig)
                GetIntegerData(ParentString, ParentOffset, SepChar, ParentNumPers, ParentNumConfig)

                If ParentNumPers > ScenarioNumPers Then
                    BuildJctScenarioData = BuildJctScenarioData & "," & ToSTR(ParentNumPers)
                    MaxNumPers = ParentNumPers
                Else
                    BuildJctScenarioData = BuildJctScenarioData & "," & ToSTR(ScenarioNumPers)
                    MaxNumPers = ScenarioNumPers
                End If

                ' From here on, NewIndex and SlotNumber are the slot indexes passed to
                ' SetDataOrigin. Each read moves its offset past one field, so the reads must
                ' follow the stored order.
                For NewIndex = 3 To 4
                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)

                    If NewIndex = 4 Then
                        ' Slot 4 carries a counter. SetCounterFieldInfo receives OldCounterIndex
                        ' and CounterIndex, which slot 5 then uses, and ScenarioNumPersCounters,
                        ' which is passed to CompareDataString for this slot.
                        Call SetCounterFieldInfo( _
                                        ActionType, 1, OldCounterIndex, NewScenarioOffset, ScenarioString, _
                                        CounterIndex, ParentOffset, ParentString, SepChar, OldJunction, _
                                        NewJunction, ScenarioNumConfig, ScenarioNumPersCounters, 0)

                    Else
                        ' Slot 3 is compared with a zero counter argument.
                        ScenarioNumPersCounters = 0
                    End If

                    ' The chosen value goes onto the result, and DataSource reports where it came
                    ' from. That DataSource drives the SetDataOrigin test that follows.
                    Call CompareDataString( _
                                    ActionType, BuildJctScenarioData, OldJunction, NewJunction, _
                                    DataSource, DataOrigin, ScenarioNumConfig, ParentNumConfig, _
                                    ScenarioNumPersCounters)

                    ' Origins are reported only for ActionType 4, and only for slots whose value
                    ' came from the scenario.
                    If ActionType = 4 And _
                        DataSource = datasourceEnum.datasourceScenario Then
                        AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                    End If
                Next NewIndex

                ' Slot 5 is variable-length data sized by the slot 4 counters.
                ' CompareVariableDataString gets both strings, both offsets and the result to work
                ' on, so no reads for it appear here.
                SlotNumber = 5

                CompareVariableDataString( _
                                ActionType, 1, SlotNumber, _
                                1, BuildJctScenarioData, OldCounterIndex, NewScenarioOffset, ScenarioString, CounterIndex, ParentOffset, ParentString, _
                                SepChar, DataOrigin, ScenarioName, ScenarioNumPersCounters, False, -999)

                ' Slots 6 to 10 are plain fields. The slot 10 value may be replaced when the
                ' descriptor count changed.
                For NewIndex = 6 To 10
                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                    If NewIndex = 10 And DiffJct Then
                        'reset any junctions with changed descriptors
                        'to their new iconnum.
                        If Version.IsJctTypeValidForApp(OldJunctype) = True Then
                            ' NumIcons is the toolbox default icon for the scenario's type. When
                            ' that type is not valid in this application, the default icon for
                            ' type 1 is used instead.
                            NumIcons = ComponentData.ToolboxData(OldJunctype).UserDefaultIcon
                        Else
                            NumIcons = ComponentData.ToolboxData(1).UserDefaultIcon
                        End If

                        ' A non-empty scenario value is overwritten with the default icon. An
                        ' empty one is set to the icon only when the parent has a different
                        ' non-empty value. Example: scenario "", parent "3" and icon 7 give
                        ' OldJunction "7"; with parent "7" it stays empty.
                        If Not (String.IsNullOrEmpty(OldJunction)) Then
                            OldJunction = ToSTR(NumIcons)
                        Else
                            If Not (String.IsNullOrEmpty(NewJunction)) Then
                                If NewJunction <> ToSTR(NumIcons) Then
                                    OldJunction = ToSTR(NumIcons)
                                End If
                            End If
                        End If
                    End If
                    ' Slots 6 to 10 pass a zero counter argument, like every plain slot.
                    CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                     DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                    If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                        AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                    End If
                Next NewIndex


                ' Records with descriptor count 6 and zero persons hold 14 fields here (slots 11
                ' to 24); all other records hold 16 (slots 11 to 26). The same test later picks 5
                ' or 7 fields from slot 46.
                If OldNumDesc = 6 And ScenarioNumPers = 0 Then

                    For NewIndex = 11 To 24
                        GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)

                        CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                           DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                        If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If

                    Next NewIndex

                Else
                    DiffFlag = False
                    For NewIndex = 11 To 26
                        GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        ' At slot 22, DiffFlag is set when the scenario's value parses to 0. Only
                        ' when the scenario field is empty is the parent's value tested instead.
                        If NewIndex = 22 Then
                            If Not (String.IsNullOrEmpty(OldJunction)) Then
                                If CInteger(OldJunction, False) = 0 Then
                                    DiffFlag = True
                                End If
                            Else
                                If Not (String.IsNullOrEmpty(NewJunction)) Then
                                    If CInteger(NewJunction, False) = 0 Then
                                        DiffFlag = True
                                    End If
                                End If
                            End If
                        ElseIf NewIndex = 23 And DiffFlag Then
                            If Not (String.IsNullOrEmpty(OldJunction)) Then
                                ScenarioNumConfig = 0
                                OldJunction = "0"
                            End If
                        ElseIf NewIndex = 24 And DiffFlag Then
                            If Not (String.IsNullOrEmpty(OldJunction)) Then
                                ScenarioNumConfig = 0
                                OldJunction = "None"
                            End If
                        End If
                        CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                           DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                        If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If
                    Next NewIndex
                End If

                ' Slot 27 is a single field. Numbering then resumes at 29, so SetDataOrigin never
                ' receives 28.
                For NewIndex = 27 To 27
                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)

                    CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                       DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                    If ActionType = 4 And _
                        DataSource = datasourceEnum.datasourceScenario Then
                        AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                    End If
                Next NewIndex

                For NewIndex = 29 To 32
                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                    CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                       DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                    If ActionType = 4 And _
                        DataSource = datasourceEnum.datasourceScenario Then
                        AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                    End If
                Next NewIndex

                ' For slot 33, when both reads return a nonzero config flag, an empty field is
                ' appended without a compare. DataSource is set to parent explicitly, so the
                ' origin test below cannot act on the previous slot's value.
                NewIndex = 33
                GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                If ScenarioNumConfig <> 0 And ParentNumConfig <> 0 Then
                    BuildJctScenarioData = BuildJctScenarioData & ","
                    DataSource = datasourceEnum.datasourceParent
                Else
                    CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                       DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                End If
                If ActionType = 4 And _
                    DataSource = datasourceEnum.datasourceScenario Then
                    AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                End If

                ' Slots 34 to 44 are plain fields. The last of them, left in OldJunction and
                ' NewJunction, is the character length of the slot 45 data.
                For NewIndex = 34 To 44
                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                    CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                       DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                    If ActionType = 4 And _
                        DataSource = datasourceEnum.datasourceScenario Then
                        AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                    End If
                Next NewIndex

                ' A nonzero scenario config flag on the length field counts as length 0. The
                ' parent's length is parsed without any such check.
                If ScenarioNumConfig <> 0 Then
                    ScenarioDataLength = 0
                Else
                    ScenarioDataLength = CInteger(OldJunction, False)
                End If
                ParentDataLength = CInteger(NewJunction, False)
                SlotNumber = 45

                ' Slot 45 is cut by length as one substring rather than split at separators, so
                ' its content is taken whole, separators included. The bound test keeps its last
                ' character inside the string, and the offset then skips the data plus one
                ' separator. Example: offset 10 with length 3 takes 1-based characters 10 to 12
                ' and moves the offset to 14.
                If ScenarioDataLength > 0 And _
                   NewScenarioOffset + ScenarioDataLength - 1 <= ScenarioString.Length Then
                    ScenarioNumConfig = 0
                    OldJunction = ScenarioString.Substring(NewScenarioOffset - 1, ScenarioDataLength)
                    NewScenarioOffset = NewScenarioOffset + ScenarioDataLength + 1
                Else
                    ' Without usable scenario data, ActionType 1 and 4 treat a clean zero length
                    ' as an empty value with config 0. Any other case, including a length that
                    ' runs past the end of the string, sets the config flag to -1. Either way the
                    ' offset skips one separator.
                    If (ActionType = 1 Or _
                        ActionType = 4) And _
                        ScenarioNumConfig = 0 And _
                        ScenarioDataLength = 0 Then
                        OldJunction = ""
                        NewScenarioOffset = NewScenarioOffset + 1
                    Else
                        ScenarioNumConfig = -1
                        OldJunction = ""
                        NewScenarioOffset = NewScenarioOffset + 1
                    End If
                End If

                ' The parent side follows the same length rule, but has no ActionType case:
                ' missing data or an overrun always gives -1.
                If ParentDataLength > 0 And _
                   ParentOffset + ParentDataLength - 1 <= ParentString.Length Then
                    NewJunction = ParentString.Substring(ParentOffset - 1, ParentDataLength)
                    ParentOffset = ParentOffset + ParentDataLength + 1
                Else
                    ParentNumConfig = -1
                    NewJunction = ""
                    ParentOffset = ParentOffset + 1
                End If

                ' When the slot 45 data differ but have equal lengths, the length digits are
                ' appended onto the result here, with no comma added, ahead of the slot's compare.
                If ActionType = 2 Or _
                    ActionType = 3 Then
                    If OldJunction <> NewJunction Then
                        If ScenarioDataLength = ParentDataLength Then
                            BuildJctScenarioData = BuildJctScenarioData & ToSTR(ScenarioDataLength)
                        End If
                    End If
                End If

                ' The slot 45 compare uses the config flags set by the length handling above.
                CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                   DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                ' Origin is reported under SlotNumber 45, because NewIndex still holds the value
                ' from the last loop.
                If ActionType = 4 And _
                    DataSource = datasourceEnum.datasourceScenario Then

                    AllJctTypeObj.SetDataOrigin(SlotNumber, ScenarioName)
                End If

                ' This is the same 14/16 test as for slots 11 onward: 5 fields (slots 46 to 50) or
                ' 7 (slots 46 to 52).
                If OldNumDesc = 6 And ScenarioNumPers = 0 Then

                    For NewIndex = 46 To 50
                        GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)

                        CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                           DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                        If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If
                    Next NewIndex

                Else
                    For NewIndex = 46 To 52
                        GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)

                        CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                           DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                        If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If
                    Next NewIndex

                    ' Slots 53 and 54 are present in a string only for certain descriptor counts
                    ' and person counts. Each string is tested with its own person count, but both
                    ' use the scenario's OldNumDesc. An absent field becomes empty with config 1
                    ' and does not move the offset. Example: OldNumDesc 6, scenario 1 person and
                    ' parent 2 persons leave the scenario side empty and read only the parent
                    ' field.
                    For NewIndex = 53 To 54
                        If (ScenarioNumPers >= 1) And (OldNumDesc = 1 Or OldNumDesc = 11) Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        ElseIf (ScenarioNumPers >= 2) And (OldNumDesc = 6 Or OldNumDesc = 16) Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        ElseIf (ScenarioNumPers >= 3) And (OldNumDesc = 9) Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        ElseIf OldNumDesc = 18 Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        ElseIf OldNumDesc = 20 Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        Else
                            ScenarioNumConfig = 1
                            OldJunction = ""
                        End If

                        If (ParentNumPers >= 1) And (OldNumDesc = 1 Or OldNumDesc = 11) Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        ElseIf (ParentNumPers >= 2) And (OldNumDesc = 6 Or OldNumDesc = 16) Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        ElseIf (ParentNumPers >= 3) And (OldNumDesc = 9) Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        ElseIf OldNumDesc = 18 Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        ElseIf OldNumDesc = 20 Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        Else
                            ParentNumConfig = 1
                            NewJunction = ""
                        End If

                        CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                           DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                        If ActionType = 4 And _
                                DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If
                    Next NewIndex

                    ' Slot 55 is present only in a string with 2 or more persons, tested per
                    ' string.
                    For NewIndex = 55 To 55
                        If ScenarioNumPers >= 2 Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        Else
                            ScenarioNumConfig = 1
                            OldJunction = ""
                        End If

                        If ParentNumPers >= 2 Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        Else
                            ParentNumConfig = 1
                            NewJunction = ""
                        End If

                        CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                           DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                        If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If
                    Next NewIndex

                    ' This block up to slot 67 runs only when either record has at least 2
                    ' persons. The four CompareAddDeleteData calls, plus one more for type 17
                    ' (dispatched to JPump below), run before slot 65.
                    If MaxNumPers >= 2 Then
                        Call CompareAddDeleteData( _
                            ActionType, 1, True, False, _
                            1, BuildJctScenarioData, NewScenarioOffset, ScenarioString, ParentOffset, _
                            ParentString, SepChar, DataOrigin, ScenarioName, _
                            ScenarioNumPers, ParentNumPers)

                        If OldJunctype = 17 Then
                            Call CompareAddDeleteData( _
                                 ActionType, 1, True, False, _
                                 1, BuildJctScenarioData, NewScenarioOffset, ScenarioString, ParentOffset, _
                                 ParentString, SepChar, DataOrigin, ScenarioName, _
                                 ScenarioNumPers, ParentNumPers)
                        End If

                        Call CompareAddDeleteData( _
                             ActionType, 1, False, True, _
                             2, BuildJctScenarioData, NewScenarioOffset, ScenarioString, ParentOffset, _
                             ParentString, SepChar, DataOrigin, ScenarioName, _
                             ScenarioNumPers, ParentNumPers)
                        Call CompareAddDeleteData( _
                             ActionType, 1, False, False, _
                             2, BuildJctScenarioData, NewScenarioOffset, ScenarioString, ParentOffset, _
                             ParentString, SepChar, DataOrigin, ScenarioName, _
                             ScenarioNumPers, ParentNumPers)

                        ' A string with fewer than 2 persons gets an empty field with config 1
                        ' here. Its sub-counter count is zeroed, so no slot 67 data is taken from
                        ' it.
                        For NewIndex = 65 To 66
                            If ScenarioNumPers >= 2 Then
                                GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                            Else
                                ScenarioNumConfig = 1
                                OldJunction = ""
                                OldSubCounters = 0
                            End If

                            If ParentNumPers >= 2 Then
                                GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                            Else
                                ParentNumConfig = 1
                                NewJunction = ""
                                NewSubCounters = 0
                            End If

                            ' Slot 65 carries the sub-counter count: SetCounterFieldInfo fills
                            ' OldSubCounters and NewSubCounters for slot 67. Slot 66 is compared
                            ' with a zero counter.
                            If NewIndex = 65 Then
                                Call SetCounterFieldInfo( _
                                        ActionType, 2, OldSubCounters, NewScenarioOffset, ScenarioString, _
                                        NewSubCounters, ParentOffset, ParentString, SepChar, OldJunction, _
                                        NewJunction, ScenarioNumConfig, ScenarioNumPersCounters, 0)
                            Else
                                ScenarioNumPersCounters = 0
                            End If

                            Call CompareDataString( _
                                    ActionType, BuildJctScenarioData, OldJunction, NewJunction, _
                                    DataSource, DataOrigin, ScenarioNumConfig, ParentNumConfig, _
                                    ScenarioNumPersCounters)

                            If ActionType = 4 And _
                                DataSource = datasourceEnum.datasourceScenario Then
                                AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                            End If
                        Next NewIndex

                        ' When both strings hold slot 67, the block is compared. When only one
                        ' does, its values are copied verbatim, one field per counter, parent
                        ' first, with no origin reported. A count of 0 copies nothing.
                        SlotNumber = 67
                        If ScenarioNumPers >= 2 And ParentNumPers >= 2 Then
                            CompareVariableDataString( _
                                    ActionType, 1, SlotNumber, _
                                    1, BuildJctScenarioData, OldSubCounters, NewScenarioOffset, ScenarioString, NewSubCounters, ParentOffset, ParentString, _
                                    SepChar, DataOrigin, ScenarioName, 0, False, -999)
                        Else
                            If ParentNumPers >= 2 Then
                                For NewIndex = 1 To NewSubCounters
                                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                                    BuildJctScenarioData = BuildJctScenarioData & "," & NewJunction
                                Next NewIndex
                            ElseIf ScenarioNumPers >= 2 Then
                                For NewIndex = 1 To OldSubCounters
                                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                                    BuildJctScenarioData = BuildJctScenarioData & "," & OldJunction
                                Next NewIndex
                            End If
                        End If
                    End If

                    ' For slots 69 and 70 with descriptor count 6, type 8 is read only with at
                    ' least 4 persons, and type 26 with exactly 2 (any other count for type 26
                    ' falls through to the next test). And binds tighter than Or, so the last test
                    ' reads as (type not 17 and at least 3) or at least 4. Example: type 17 with 3
                    ' persons gives an empty field; with 4 the field is read. Each string uses its
                    ' own person count.
                    For NewIndex = 69 To 70
                        If OldNumDesc = 6 And OldJunctype = 8 Then
                            If ScenarioNumPers >= 4 Then
                                GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                            Else
                                ScenarioNumConfig = 1
                                OldJunction = ""
                            End If
                        ElseIf OldNumDesc = 6 And OldJunctype = 26 And ScenarioNumPers = 2 Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        ElseIf OldJunctype <> 17 And ScenarioNumPers >= 3 Or ScenarioNumPers >= 4 Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        Else
                            ScenarioNumConfig = 1
                            OldJunction = ""
                        End If

                        If OldNumDesc = 6 And OldJunctype = 8 Then
                            If ParentNumPers >= 4 Then
                                GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                            Else
                                ParentNumConfig = 1
                                NewJunction = ""
                            End If
                        ElseIf OldNumDesc = 6 And OldJunctype = 26 And ParentNumPers = 2 Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        ElseIf OldJunctype <> 17 And ParentNumPers >= 3 Or ParentNumPers >= 4 Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        Else
                            ParentNumConfig = 1
                            NewJunction = ""
                        End If

                        CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                           DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                        If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If
                    Next NewIndex


                    ' Slot 71 is present only in a string with 8 or more persons.
                    For NewIndex = 71 To 71
                        If ScenarioNumPers >= 8 Then
                            GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        Else
                            ScenarioNumConfig = 1
                            OldJunction = ""
                        End If

                        If ParentNumPers >= 8 Then
                            GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        Else
                            ParentNumConfig = 1
                            NewJunction = ""
                        End If

                        CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                           DataOrigin, ScenarioNumConfig, ParentNumConfig, 0)
                        If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If
                    Next NewIndex

                    ' Slots 72 and 73 exist only when either record has at least 8 persons. Slot
                    ' 72 is the counter for slot 73, and a side with fewer persons gets zero
                    ' sub-counters.
                    If MaxNumPers >= 8 Then
                        For NewIndex = 72 To 72
                            If ScenarioNumPers >= 8 Then
                                GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                            Else
                                ScenarioNumConfig = 1
                                OldJunction = ""
                                OldSubCounters = 0
                            End If

                            If ParentNumPers >= 8 Then
                                GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                            Else
                                ParentNumConfig = 1
                                NewJunction = ""
                                NewSubCounters = 0
                            End If

                            Call SetCounterFieldInfo( _
                                        ActionType, 2, OldSubCounters, NewScenarioOffset, ScenarioString, NewSubCounters, _
                                        ParentOffset, ParentString, SepChar, OldJunction, NewJunction, ScenarioNumConfig, _
                                        ScenarioNumPersCounters, 0)

                            CompareDataString(ActionType, BuildJctScenarioData, OldJunction, NewJunction, DataSource, _
                               DataOrigin, ScenarioNumConfig, ParentNumConfig, _
                               ScenarioNumPersCounters)
                            If ActionType = 4 And _
                                DataSource = datasourceEnum.datasourceScenario Then
                                AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                            End If
                        Next NewIndex

                        ' Slot 73 holds three fields per counter, matching the 3 passed to
                        ' CompareVariableDataString and the three reads per counter in the copy
                        ' loops. Example: NewSubCounters 2 copies 6 parent fields.
                        SlotNumber = 73
                        If ScenarioNumPers >= 8 And _
                            ParentNumPers >= 8 Then
                            Call CompareVariableDataString(ActionType, _
                                    1, SlotNumber, 3, BuildJctScenarioData, OldSubCounters, NewScenarioOffset, ScenarioString, _
                                    NewSubCounters, _
                                    ParentOffset, ParentString, SepChar, DataOrigin, ScenarioName, _
                                    0, False, -999)
                        Else
                            If ParentNumPers >= 8 Then
                                For NewIndex = 1 To NewSubCounters
                                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                                    BuildJctScenarioData = BuildJctScenarioData & "," & NewJunction
                                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                                    BuildJctScenarioData = BuildJctScenarioData & "," & NewJunction
                                    GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                                    BuildJctScenarioData = BuildJctScenarioData & "," & NewJunction
                                Next NewIndex
                            ElseIf ScenarioNumPers >= 8 Then
                                For NewIndex = 1 To OldSubCounters
                                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                                    BuildJctScenarioData = BuildJctScenarioData & "," & OldJunction
                                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                                    BuildJctScenarioData = BuildJctScenarioData & "," & OldJunction
                                    GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                                    BuildJctScenarioData = BuildJctScenarioData & "," & OldJunction
                                Next NewIndex
                            End If
                        End If

                    End If

                    ' Slot 74 is read from both strings only to move past it. The output always
                    ' gets -999 with no compare, so the origin test sees the DataSource left by
                    ' the last compare.
                    For NewIndex = 74 To 74
                        GetStringData(ScenarioString, NewScenarioOffset, SepChar, OldJunction, ScenarioNumConfig, True)
                        GetStringData(ParentString, ParentOffset, SepChar, NewJunction, ParentNumConfig, True)
                        BuildJctScenarioData = BuildJctScenarioData & ",-999"
                        If ActionType = 4 And _
                            DataSource = datasourceEnum.datasourceScenario Then
                            AllJctTypeObj.SetDataOrigin(NewIndex, ScenarioName)
                        End If
                    Next NewIndex
                End If

        End Select

        'This checks if the version type was changed.  So far the only
        'change has been in case 10, the Check Valve, which may hold
        'data that is invalid for a newer version.
        If OldJunctype = 10 Then
            ' Only ActionType 1 and 4 with at most one person are rechecked. Offset is a copy, so
            ' peeking at the next scenario field leaves NewScenarioOffset where the type builder
            ' must start.
            If (ActionType = 1 Or ActionType = 4) And ScenarioNumPers <= 1 Then
                Offset = NewScenarioOffset
                GetIntegerData(ScenarioString, Offset, SepChar, TempNum, ScenarioNumConfig)
                ' A nonzero config flag on that field falls back to the parent's type. A value of
                ' 1 or 2 switches to type 21, which is dispatched to JReliefValve below; any other
                ' value keeps type 10.
                If ScenarioNumConfig <> 0 Then
                    OldJunctype = ParentJctType
                ElseIf TempNum = 1 Or TempNum = 2 Then
                    OldJunctype = 21
                End If
                ' The leading type field is rebuilt from OldJunctype, with RightX given the
                ' 0-based index of the first comma. The new type also decides which builder runs
                ' below.
                TempNum = BuildJctScenarioData.IndexOf(",")
                BuildJctScenarioData = ToSTR(OldJunctype) & RightX(BuildJctScenarioData, TempNum)
            End If
        End If

        ' JunctionDataSource starts as parent and is passed to the builder. If it comes back as
        ' scenario, DataOrigin becomes scenario too.
        JunctionDataSource = datasourceEnum.datasourceParent
        ' A type that is not valid in this application is mapped through GetJctTypeFromOtherApp.
        ' Only a GENCOMP result builds data, through JGenComp's conversion; any other result
        ' appends nothing.
        If Not Version.IsJctTypeValidForApp(OldJunctype) Then
            OldJunction = ""
            Select Case ComponentData.GetJctTypeFromOtherApp(OldNumDesc, ScenarioNumPers, OldJunctype)
                Case JunctionTypeEnum.GENCOMP
                    OldJunction = AllJctTypeObj.JGenComp.BuildDataFromOtherJctType( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers, OldJunctype)
            End Select
        Else
            ' Each valid type continues parsing both strings from the offsets reached here and
            ' returns its own data. Only type 17 also receives MaxNumPers, and types with no case
            ' return "".
            Select Case OldJunctype
                Case 5
                    OldJunction = AllJctTypeObj.JAreaChange.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 1
                    OldJunction = AllJctTypeObj.JBranch.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 10
                    OldJunction = AllJctTypeObj.JCheckValve.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 9
                    OldJunction = AllJctTypeObj.JControlValve.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 11
                    OldJunction = AllJctTypeObj.JDeadEnd.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 6
                    OldJunction = AllJctTypeObj.JElbow.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 3
                    OldJunction = AllJctTypeObj.JFlowKnown.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 20
                    OldJunction = AllJctTypeObj.JGenComp.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 15
                    OldJunction = AllJctTypeObj.JHeatExch.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 12
                    OldJunction = AllJctTypeObj.JOrifice.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 4
                    OldJunction = AllJctTypeObj.JPresKnown.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 17
                    OldJunction = AllJctTypeObj.JPump.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers, MaxNumPers)
                Case 21
                    OldJunction = AllJctTypeObj.JReliefValve.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 14
                    OldJunction = AllJctTypeObj.JScreen.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 26
                    OldJunction = AllJctTypeObj.JSeparator.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 16
                    OldJunction = AllJctTypeObj.JSpray.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 2
                    OldJunction = AllJctTypeObj.JTank.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 7
                    OldJunction = AllJctTypeObj.JTeeWye.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 8
                    OldJunction = AllJctTypeObj.JValve.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 27
                    OldJunction = AllJctTypeObj.JThreeWayValve.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case 13
                    OldJunction = AllJctTypeObj.JVenturi.BuildJctTypeScenarioData( _
                        ActionType, NewScenarioOffset, ScenarioString, OldCounterIndex, ParentOffset, ParentString, _
                        CounterIndex, SepChar, JunctionDataSource, ScenarioName, OldNumDesc, ScenarioNumPers, _
                        NumDesc, ParentNumPers)
                Case Else
                    OldJunction = ""
            End Select
        End If

        ' The builder's text is appended as it comes back; no separator is added here.
        BuildJctScenarioData = BuildJctScenarioData & OldJunction

        ' Scenario-sourced type data makes the whole record count as scenario-sourced.
        If JunctionDataSource = datasourceEnum.datasourceScenario Then
            DataOrigin = datasourceEnum.datasourceScenario
        End If

        ' ActionType 2 keeps a record only when something came from the scenario, and only when
        ' AreAllFieldsNull does not report every field after the person count as null.
        If ActionType = 2 Then
            If DataOrigin = datasourceEnum.datasourceParent Then
                BuildJctScenarioData = ""
            Else
                ' Each IndexOf starts searching just past the previous comma, and the last one
                ' leaves the 0-based index of the fourth comma. Example: "5,A,11,1,x" gives 2, 4
                ' and 7, then 8.
                NewScenarioOffset = BuildJctScenarioData.IndexOf(",") + 1
                NewScenarioOffset = BuildJctScenarioData.IndexOf(",", NewScenarioOffset) + 1
                NewScenarioOffset = BuildJctScenarioData.IndexOf(",", NewScenarioOffset) + 1
                NewScenarioOffset = BuildJctScenarioData.IndexOf(",", NewScenarioOffset)
                If AreAllFieldsNull(BuildJctScenarioData, NewScenarioOffset) Then
                    BuildJctScenarioData = ""
                End If
            End If
        End If
    End Function

#End Region

End Class
