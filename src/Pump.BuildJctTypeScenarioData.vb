' Builds one merged text record by walking two delimited strings, ScenarioString and ParentString,
' field by field in step, with IPos and ParentPos advancing through each. Each numbered field pair
' goes to CompareDataString together with the growing NewString and the shared JctTypeDataSource.
' When ActionType is 4, any field whose source comes back as the scenario is reported to
' SetDataOrigin under its field number. A variable-length block of PumpConfig records sits after
' field 13 and is counted by it; that block is either taken whole from one side or merged record
' by record through BuildConfigScenarioData. Several field groups are skipped when ActionType is
' 3, or read and dropped depending on ScenarioDataVer and ParentDataVer, so the order of reads in
' the code is the record layout and must stay aligned with each string's version.
Option Strict Off
Option Explicit On
Partial Friend Class Pump
	''' <summary>
	''' Returns the rebuilt record text. IPos and ParentPos are ByRef and end just after the
	''' consumed record in each string. JctTypeDataSource, ScenarioDataVer and ParentDataVer may be
	''' changed for the caller. CurrentBuildVer is ByVal, so defaulting it below stays local.
	''' </summary>
	Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, _
									  ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, _
									  ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, _
									  ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, _
									  Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, _
									  Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, _
									  Optional ByRef ParentDataVer As Integer = 0, Optional ByVal CurrentBuildVer As Integer = -1) As String
        ' When EXE_Mode is True, a run-time error in any step is ignored and execution continues
        ' at the next statement, so a failing call does not stop the build and later reads carry
        ' on from wherever the positions were left.
        If EXE_Mode = True Then On Error Resume Next
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   ScenarioAppNum, ScenarioDataVer, ParentAppNum, ParentDataVer
        '   version 1.0 - 4.0 pre/post BeforeValue --> ""
        '   version 5.0 - 5.3 pre BeforeValue --> "", version 5.3 post BeforeValue --> "", "" version 5.4 - 6 is not used
        '   version 7.0 - 7.2 pre BeforeValue --> "", version 7.2 post BeforeValue --> ""
        '   version 8.4 - 8.5 BeforeValue --> "", ""
        '   version 9.0 - 9.1 BeforeValue --> "", ""
        '   version 10.0  BeforeValue --> "", ""
        '   version 11.0  BeforeValue --> "", ""
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim NewString As String
        ' NewString accumulates the output across every section below and is the value the
        ' function returns.
        NewString = ""
        Dim TempScenarioName As String
        Dim TempParentName As String
        Dim TempScenarioNum As Integer
        Dim TempParentNum As Integer
        Dim VariableCount As Integer
        Dim TempFieldCounter As Integer
        Dim TempFieldPos1 As Integer
        Dim TempFieldCounter1 As Integer
        Dim TempDataSource As datasourceEnum
        Dim NumNodes As Integer
        Dim TempInt As Integer
        Dim PasteStringStartPos As Integer
        Dim PasteScenarioData As datasourceEnum
        Dim tempIPos As Integer
        Dim tempParentPos As Integer
        Dim LoopCounter As Integer
        Dim TempNumNodes As Integer
        Dim TempInt3 As Integer
        Dim DeleteExtraData As Boolean
        ' DeleteExtraData is set by the field 1 check and narrowed after the field loop; it then
        ' decides whether the config records come from the parent side instead of the scenario
        ' side.
        DeleteExtraData = False

        ' A negative ScenarioAppNum, as with the default -1, makes both strings count as being at
        ' JctTypeVerNum. These ByRef values steer every version test below, such as the fields 52
        ' to 60, 117 to 122 and 139 to 146 handling.
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If
        ' CurrentBuildVer is passed to every BuildData call in the config block; when omitted (-1)
        ' it also becomes JctTypeVerNum.
        If CurrentBuildVer < 0 Then CurrentBuildVer = JctTypeVerNum

        '''''''''''''''''''  File/Scenario description   ''''''''''''''''''''''''''''
        For LoopCounter = 1 To 13
            ' Each GetStringData call yields the next field's text in TempScenarioName or
            ' TempParentName and a companion integer in TempScenarioNum or TempParentNum. The next
            ' call continues from the updated position, so both strings are consumed in lockstep.
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)
            ''''''''''''''''''''      GET  NumNodes   for test and final  comparison  locations in model  ''''''
            If LoopCounter = 13 Then 'NumNodes   for test and final  comparison  locations in model
                ' Records where field 13 starts in NewString, as one more than its length before
                ' field 13 is compared. If fields 1 to 12 produced 40 characters this is 41, and
                ' the early-exit rebuild later keeps NewString.Substring(0, 41).
                PasteStringStartPos = Len(NewString) + 1
                ' Field 13 is compared with VariableCount 0 when ActionType is 3 and 1 otherwise.
                ' Fields 1 to 12 always get 0: fields 2 to 11 reset it, and fields 1 and 12
                ' inherit that 0.
                If ActionType = 3 Then 'copy to scenario
                    VariableCount = 0
                Else
                    VariableCount = 1
                End If
                ' A nonzero scenario companion integer for field 13 makes the parent's count
                ' NumNodes; otherwise the scenario's own text is used. NumNodes can be negative,
                ' so the record loops below run to Math.Abs(NumNodes).
                If TempScenarioNum <> 0 Then
                    NumNodes = CInteger(TempParentName, False)
                Else
                    NumNodes = CInteger(TempScenarioName, False)
                End If
                ' TempNumNodes is always the parent's count, and it sets how many parent config
                ' records must be consumed to keep ParentPos aligned.
                TempNumNodes = CInteger(TempParentName, False)
            Else
                '''''''''''''''''''  check for jct type disconnection   '''''''''''''''''
                If LoopCounter = 1 Then 'scenario type
                    ' Field 1 marks a disconnection when the scenario companion integer is -1 and
                    ' the parent value is the text "0" or converts to a positive integer. Either
                    ' branch sets DeleteExtraData.
                    If (TempScenarioNum = -1) And (TempParentName = "0") Then
                        DeleteExtraData = True
                    ElseIf (TempScenarioNum = -1) And (CInteger(TempParentName, False) > 0) Then
                        DeleteExtraData = True
                    End If
                Else
                    ' Variable count for Chiller COP data   '''''''''''''''''
                    If LoopCounter = 12 Then 'COP data
                        ' The parent's field 12 value is kept in TempInt so it can be written back
                        ' when the tail of NewString is rewritten for a disconnection.
                        TempInt = CInteger(TempParentName, False)
                    Else ' not in version 1.1 file
                        VariableCount = 0
                    End If
                End If
            End If

            ' The field pair, NewString and JctTypeDataSource go to CompareDataString, and
            ' TempDataSource receives the per-field source that decides whether SetDataOrigin is
            ' called next.
            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                                JctTypeDataSource, TempScenarioNum, TempParentNum, VariableCount)
            ' Origins are recorded only for ActionType 4 and only for fields whose source came
            ' back as the scenario; the loop counter is passed as the field number, so it must
            ' match the layout position.
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                           Call SetDataOrigin(LoopCounter, ScenarioName)

        Next LoopCounter
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim tempConfigDataString As New PumpConfig
        Dim VarNum1 As Integer
        ' The two sides disagree on the config record count, so records cannot be paired. One
        ' side's whole block is written instead; for example NumNodes -2 against TempNumNodes 2
        ' still counts as equal here because of Math.Abs.
        If Math.Abs(NumNodes) <> TempNumNodes Then

            ' DeleteExtraData survives only when the scenario count is 0 with a positive parent
            ' count, or when the scenario count is negative. For example, NumNodes 2 with
            ' TempNumNodes 3 clears it, and the scenario records are kept.
            If DeleteExtraData = True Then
                If ((NumNodes = 0) And (TempNumNodes > 0)) Then
                ElseIf ((NumNodes < 0) And (TempNumNodes = 0)) Then
                ElseIf ((NumNodes < 0)) Then
                Else
                    DeleteExtraData = False
                End If
            End If
            If DeleteExtraData = True Then
                ' The text up to and including index TempInt3 is kept, then TempInt and
                ' TempNumNodes are appended comma-separated. With NewString "x,5,3", TempInt3 1,
                ' TempInt 7 and TempNumNodes 4, the result is "x,7,4". Nothing changes if TempInt3
                ' is negative or the parent count is 0.
                TempInt3 = FindNthCharacterOccurrence(NewString, ",", -2)
                If (TempInt3 >= 0) And (TempNumNodes > 0) Then
                    NewString = NewString.Substring(0, TempInt3 + 1) & ToSTR(TempInt) & "," & ToSTR(TempNumNodes)
                End If
            End If
            ' Scenario records are always parsed so IPos moves past all of them, but they are
            ' appended only when the scenario side is kept. With NumNodes -2, two records are
            ' consumed.
            For VarNum1 = 1 To Math.Abs(NumNodes)
                tempConfigDataString.ParseData(ScenarioString, IPos, SepType, ScenarioDataVer, TempScenarioNum)
                If DeleteExtraData = False Then
                    NewString = NewString & tempConfigDataString.BuildData(CurrentBuildVer)
                End If
            Next
            ' Parent records are likewise always consumed to move ParentPos past the block. They
            ' are appended only for a disconnection, so the output carries exactly one side's
            ' records.
            For VarNum1 = 1 To TempNumNodes
                tempConfigDataString.ParseData(ParentString, ParentPos, SepType, ParentDataVer, TempScenarioNum)
                If DeleteExtraData = True Then
                    NewString = NewString & tempConfigDataString.BuildData(CurrentBuildVer)
                End If
            Next
            ' A count mismatch always marks the record as coming from the scenario, whichever
            ' side's block was written.
            JctTypeDataSource = datasourceEnum.datasourceScenario
        Else
            ' With equal counts, records are merged one at a time by BuildConfigScenarioData,
            ' which moves IPos and ParentPos itself. PasteScenarioData starts as parent, and both
            ' start positions are saved so the block can be read again.
            PasteScenarioData = datasourceEnum.datasourceParent
            tempIPos = IPos
            tempParentPos = ParentPos
            For VarNum1 = 1 To TempNumNodes
                NewString = NewString & tempConfigDataString.BuildConfigScenarioData(ActionType, _
                    IPos, ScenarioString, ParentPos, ParentString, SepType, PasteScenarioData, ScenarioName, _
                    ScenarioAppNum, ScenarioDataVer, ParentAppNum, ParentDataVer)
                ' For ActionType 2 or 3, the first record that reports a scenario source stops the
                ' merge; the block is then rebuilt entirely from the scenario side below.
                If (PasteScenarioData = datasourceEnum.datasourceScenario) And ((ActionType = 2) Or (ActionType = 3)) _
                Then Exit For
            Next
            If (PasteScenarioData = datasourceEnum.datasourceScenario) And ((ActionType = 2) Or (ActionType = 3)) Then
                JctTypeDataSource = datasourceEnum.datasourceScenario
                ' Undoes the partial merge: NewString is cut to its first PasteStringStartPos
                ' characters and NumNodes is appended. IPos is then rewound, and every scenario
                ' record is parsed again and written with BuildData.
                NewString = NewString.Substring(0, PasteStringStartPos) & ToSTR(NumNodes)
                IPos = tempIPos
                For VarNum1 = 1 To Math.Abs(NumNodes)
                    tempConfigDataString.ParseData(ScenarioString, IPos, SepType, ScenarioDataVer, TempScenarioNum)
                    NewString = NewString & tempConfigDataString.BuildData(CurrentBuildVer)
                Next VarNum1
                ' ParentPos is rewound and all parent records are parsed without output, only so
                ' ParentPos ends after the block as the next field reads require.
                ParentPos = tempParentPos
                For VarNum1 = 1 To TempNumNodes
                    tempConfigDataString.ParseData(ParentString, ParentPos, SepType, ParentDataVer, TempScenarioNum)
                Next VarNum1
            End If
        End If
        tempConfigDataString = Nothing


        '''
        For LoopCounter = 15 To 18
            ' Fields 15 to 18 follow the config block and are read from both strings in every
            ' mode.
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)

            If LoopCounter = 18 Then 'detail dialog shown in model
                ' Field 18 goes through SetCounterFieldInfo with selector 3, the same selector
                ' later given to CompareVariableDataString. VariableCount, TempFieldCounter and
                ' TempFieldPos1 from this call are carried into that variable data step; fields 15
                ' to 17 use VariableCount 0.
                Call SetCounterFieldInfo(ActionType, 3, TempFieldCounter, IPos, ScenarioString, TempFieldPos1, ParentPos, ParentString, SepType, _
                TempScenarioName, TempParentName, TempScenarioNum, VariableCount, 0)
            Else
                VariableCount = 0
            End If
            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, VariableCount)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(LoopCounter, ScenarioName)
        Next LoopCounter

        '''''''''''''''''''''''''''''''  Define  Variable Data  '''''''''''''''''''''''''''

        TempFieldCounter1 = 1719
        ' The variable data block is handled by CompareVariableDataString. It receives both
        ' strings, both positions, NewString and JctTypeDataSource, so it continues the same walk,
        ' and the next field reads start wherever it leaves IPos and ParentPos.
        Call CommonStrings.CompareVariableDataString(ActionType, 1, TempFieldCounter1, 3, _
                       NewString, TempFieldCounter, IPos, ScenarioString, TempFieldPos1, _
                       ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, VariableCount, False, -999)
        '''''''''''''''''''''''''''''''''''''  miscellaneous  computation factors  '''''''''''''''''''''''''
        For LoopCounter = 20 To 40
            ' Fields 20 to 40 are plain pairs compared with VariableCount 0 in every mode.
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)

            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then
                Call SetDataOrigin(LoopCounter, ScenarioName)
            End If
        Next LoopCounter

        '''''''''''''''''''''''''''''''''''''''''''' Other Variable Data  '''''''''''''''''''''''''''
        If ActionType <> 3 Then
            ' For ActionType 3, fields 41 to 44 and the second variable block are not read from
            ' either string, so data passed in that mode must not contain them or every later
            ' field would be misread.
            For LoopCounter = 41 To 44
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)
                ' Field 44 uses selector 1 in SetCounterFieldInfo, matching the selector passed to
                ' CompareVariableDataString just after the loop.
                If LoopCounter = 44 Then 'detail dialog shown in model
                    Call SetCounterFieldInfo(ActionType, 1, TempFieldCounter, IPos, ScenarioString, TempFieldPos1, ParentPos, ParentString, SepType, _
                    TempScenarioName, TempParentName, TempScenarioNum, VariableCount, 0)
                Else
                    VariableCount = 0
                End If
                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, VariableCount)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
            TempFieldCounter1 = 1745
            ' The second variable block follows field 44 and shares TempFieldCounter,
            ' TempFieldPos1 and VariableCount with it.
            Call CommonStrings.CompareVariableDataString(ActionType, 1, TempFieldCounter1, 1, _
                            NewString, TempFieldCounter, IPos, ScenarioString, TempFieldPos1, _
                            ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, VariableCount, False, -999)


        End If
        ' Fields 46 to 50 are read and compared in every mode.
        For LoopCounter = 46 To 50
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)

            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(LoopCounter, ScenarioName)
        Next LoopCounter
        ' Field 51 exists only outside ActionType 3.
        If ActionType <> 3 Then
            For LoopCounter = 51 To 51
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)

                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
            ' Fields 52 to 60 are present only in data at version 1 or lower. Each side is read
            ' only if its own version is that low.
            If (ScenarioDataVer <= 1) Or (ParentDataVer <= 1) Then
                For LoopCounter = 52 To 60
                    If ScenarioDataVer <= 1 Then
                        Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                        TempScenarioNum, True)
                    Else
                        ' A side past version 1 has no such fields: its values are blanked with
                        ' companion integer 1, and its position is not moved.
                        TempScenarioNum = 1
                        TempScenarioName = ""
                    End If
                    If ParentDataVer <= 1 Then
                        Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                        TempParentNum, True)
                    Else
                        TempParentNum = 1
                        TempParentName = ""
                    End If
                    ' The fields are compared and written only when both sides carry them. If only
                    ' one side does, they are consumed and dropped; ScenarioDataVer 1 with
                    ' ParentDataVer 5 moves IPos past nine fields and writes nothing.
                    If (ScenarioDataVer <= 1) And (ParentDataVer <= 1) Then
                        Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                        JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                        If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                            Call SetDataOrigin(LoopCounter, ScenarioName)
                    End If
                Next LoopCounter
            End If
        End If


        ' Field 61 is read and compared in every mode.
        For LoopCounter = 61 To 61
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)
            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(LoopCounter, ScenarioName)
        Next LoopCounter
        If ActionType <> 3 Then
            TempFieldCounter1 = 62
            ' Fields 62 and 63 are built by BuildRawDataScenarioData, which walks both positions
            ' itself and returns text to append. TempScenarioName only holds that result, and
            ' TempFieldCounter1 supplies the field number for SetDataOrigin.
            TempScenarioName = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                 ParentString, SepType, TempDataSource, JctTypeDataSource, ScenarioName)
            NewString = NewString & TempScenarioName
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                           Call SetDataOrigin(TempFieldCounter1, ScenarioName)
            TempFieldCounter1 = 63
            TempScenarioName = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                 ParentString, SepType, TempDataSource, JctTypeDataSource, ScenarioName)
            NewString = NewString & TempScenarioName
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                           Call SetDataOrigin(TempFieldCounter1, ScenarioName)

        End If

        If ActionType <> 3 Then
            ' Fields 64 and 65 exist only outside ActionType 3.
            For LoopCounter = 64 To 65
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)
                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
        End If

        If ActionType <> 3 Then
            ' Fields 66 to 86 likewise exist only outside ActionType 3.
            For LoopCounter = 66 To 86
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)
                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
        End If
        If ActionType <> 3 Then
            ' Field 87 is a raw data section built by BuildRawDataScenarioData, outside ActionType
            ' 3 only.
            TempFieldCounter1 = 87
            TempScenarioName = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                 ParentString, SepType, TempDataSource, JctTypeDataSource, ScenarioName)
            NewString = NewString & TempScenarioName
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(TempFieldCounter1, ScenarioName)
        End If
        If ActionType <> 3 Then
            ' Field 88 is another raw data section handled the same way as field 87.
            TempFieldCounter1 = 88
            TempScenarioName = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                 ParentString, SepType, TempDataSource, JctTypeDataSource, ScenarioName)
            NewString = NewString & TempScenarioName
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                           Call SetDataOrigin(TempFieldCounter1, ScenarioName)
        End If
        If ActionType <> 3 Then
            ' Field 89 is a single plain pair, outside ActionType 3 only.
            For LoopCounter = 89 To 89
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)
                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
        End If
        ' Fields 90 to 115 are read and compared in every mode.
        For LoopCounter = 90 To 115
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)
            If LoopCounter = 90 Then
                If ActionType = 3 Then ' copy to customer library
                    ' For ActionType 3, when the parent's field 90 fails UnitsExist, the scenario
                    ' text replaces the parent text, so the comparison receives the same value on
                    ' both sides.
                    If Not UnitsExist(TempParentName) Then ' for the first copy, there is no units specifications in the library file
                        TempParentName = TempScenarioName
                    End If
                End If
            End If
            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(LoopCounter, ScenarioName)
        Next LoopCounter
        ' Field 116 is a raw data section built in every mode.
        TempFieldCounter1 = 116
        TempScenarioName = ComponentData.ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, _
                 ParentString, SepType, TempDataSource, JctTypeDataSource, ScenarioName)
        NewString = NewString & TempScenarioName
        If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
            Call SetDataOrigin(TempFieldCounter1, ScenarioName)
        If ActionType <> 3 Then
            ' Outside ActionType 3, fields 117 to 125 are ordinary pairs.
            For LoopCounter = 117 To 125
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)

                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
        Else
            'paste version   V13 changes:   Date Strings from FileEdit/PasteEntireCounter dialog
            If ScenarioDataVer < 13 Then
                ' In ActionType 3, a scenario side below version 13 still holds fields 117 and
                ' 118. They are read and discarded to step past them, because only field 119 is
                ' kept from this stretch.
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                             TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                                 TempScenarioNum, True)
            End If
            ' The parent side steps past the same two fields when its own version is below 13;
            ' each side is checked separately.
            If ParentDataVer < 13 Then
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                             TempParentNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, TempParentNum, True)
            End If
            For LoopCounter = 119 To 119
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)

                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
            ' Fields 120 to 122 are likewise read and discarded from a scenario side below version
            ' 13, so the field 123 to 125 reads line up.
            If ScenarioDataVer < 13 Then
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                             TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                                 TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                                 TempScenarioNum, True)
            End If
            ' The parent side discards the same three fields when below version 13.
            If ParentDataVer < 13 Then
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                             TempParentNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                                 TempParentNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                                 TempParentNum, True)
            End If
            ' Fields 123 to 125 are compared in ActionType 3, completing the reduced paste layout.
            For LoopCounter = 123 To 125
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)

                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
        End If
        ' Fields 126 to 138 are read and compared in every mode.
        For LoopCounter = 126 To 138
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)

            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(LoopCounter, ScenarioName)
        Next LoopCounter
        ' Fields 139 to 146 are compared and written only when both sides are below version 11.
        If (ScenarioDataVer < 11) And (ParentDataVer < 11) Then
            For LoopCounter = 139 To 146
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)
                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
        Else ' original data with 9.0 data updates
            ' If either side is at version 11 or later, these fields are left out of the output. A
            ' side still below 11 holds them, so its eight fields are read and discarded to keep
            ' its position aligned.
            If ScenarioDataVer < 11 Then
                For LoopCounter = 139 To 146
                    Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                    TempScenarioNum, True)
                Next LoopCounter
            End If
            If ParentDataVer < 11 Then
                For LoopCounter = 139 To 146
                    Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                    TempParentNum, True)
                Next LoopCounter
            End If
        End If

        ' Fields 147 to 157 are read and compared in every mode.
        For LoopCounter = 147 To 157
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)

            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(LoopCounter, ScenarioName)
        Next LoopCounter
        If ActionType <> 3 Then
            ' Field 158 is compared outside ActionType 3.
            For LoopCounter = 158 To 158
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)

                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
        Else
            'paste version   V13 changes:   Date Strings from FileEdit/PasteEntireCounter dialog
            If ScenarioDataVer < 13 Then
                ' In ActionType 3, field 158 is present only in data below version 13, and it is
                ' skipped on each side that still has it.
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                             TempScenarioNum, True)
            End If
            If ParentDataVer < 13 Then
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                             TempParentNum, True)
            End If
        End If
        ' Fields 159 to 194 are read and compared in every mode.
        For LoopCounter = 159 To 194 'data through constituent list
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)

            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(LoopCounter, ScenarioName)
        Next LoopCounter
        If ActionType <> 3 Then
            ' Fields 195 and 196 exist only outside ActionType 3.
            For LoopCounter = 195 To 196
                Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                                TempScenarioNum, True)
                Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                                TempParentNum, True)

                Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
                JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
                If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                    Call SetDataOrigin(LoopCounter, ScenarioName)
            Next LoopCounter
        End If
        ' Fields 197 to 213 close the record in every mode.
        For LoopCounter = 197 To 213
            Call ModelFileRead_Mod.GetStringData(ScenarioString, IPos, CType(SepType, sepTypeEnum), TempScenarioName, _
                            TempScenarioNum, True)
            Call ModelFileRead_Mod.GetStringData(ParentString, ParentPos, CType(SepType, sepTypeEnum), TempParentName, _
                            TempParentNum, True)

            Call CompareDataString(ActionType, NewString, TempScenarioName, TempParentName, TempDataSource, _
            JctTypeDataSource, TempScenarioNum, TempParentNum, 0)
            If (ActionType = 4) And (TempDataSource = datasourceEnum.datasourceScenario) Then _
                Call SetDataOrigin(LoopCounter, ScenarioName)
        Next LoopCounter
        ' The accumulated text is the result, and IPos and ParentPos now sit after the last field
        ' read from each string.
        BuildJctTypeScenarioData = NewString
    End Function

End Class
