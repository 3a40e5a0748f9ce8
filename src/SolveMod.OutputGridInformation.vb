Partial Module SolveMod
    ''' <summary>
    ''' Rebuilds the row list of one output grid (MSOutput.GridType) after a new MultiScenarioOutput
    ''' was created. Rows are added, in tag order (PipeIndexFromRow / JctIndexFromRow from
    ''' SortOutputByTag), for each displayed scenario slot that holds the current scenario: every
    ''' pipe or junction shown in output, and for the summaries the pumps, valves (a three-way valve
    ''' takes two rows, the second with the negative index and tag), heat exchangers and tanks.
    ''' Pipe and junction objects of the current scenario get their OutputGridRow.
    ''' Slots of other scenarios add no rows here: their objects are not in the model.
    ''' </summary>
    Private Sub ResetOutputGridInformation(ByRef MSOutput As MultiScenarioOutput)
        Dim Slot As Integer
        Dim Row As Integer
        Dim ObjIndex As Integer
        Dim Tag As Integer
        Dim FileSlot As Integer
        Dim CurrentScen As Integer = ScenarioMgr.CurrentNumber

        MSOutput.ClearAll()

        For Slot = 1 To MSOutputNumScenarios
            If MSOutputScenarioIndex(Slot) <> CurrentScen Then Continue For
            FileSlot = MSOutputTransFileIndex(Slot)

            Select Case MSOutput.GridType
                Case objtypesEnum.objtypePipe, objtypesEnum.objtypePipeOptOutput, objtypesEnum.objtypeSlurryOutput
                    For Row = 1 To MaxPipeIndex
                        ObjIndex = PipeIndexFromRow(Row)
                        If PipeObj(ObjIndex).ShowInOutput = 0 Then Continue For
                        Tag = PipeObj(ObjIndex).Number
                        Call AddOutputGridRow(MSOutput, ObjIndex, ObjIndex, Tag, CurrentScen, Slot,
                                              GetTransFileIndexFromTag(FileSlot, TransObjTypeEnum.TransObjTypePipe, Tag, ObjIndex))
                        If MSOutput.GridType = objtypesEnum.objtypePipe Then PipeObj(ObjIndex).OutputGridRow = MSOutput.NumItems
                    Next Row

                Case objtypesEnum.objtypeJct, objtypesEnum.objtypePumpSummary, objtypesEnum.objtypeValveSummary,
                     objtypesEnum.objtypeHexSummary, objtypesEnum.objtypeTankSummary
                    For Row = 1 To MaxJctIndex
                        ObjIndex = JctIndexFromRow(Row)
                        With JctObj(ObjIndex)
                            If .ShowInOutput = 0 Then Continue For
                            Tag = .Number
                            Select Case MSOutput.GridType
                                Case objtypesEnum.objtypeJct
                                    Call AddOutputGridRow(MSOutput, ObjIndex, ObjIndex, Tag, CurrentScen, Slot,
                                                          GetTransFileIndexFromTag(FileSlot, TransObjTypeEnum.TransObjTypeJct, Tag, ObjIndex))
                                    .OutputGridRow = MSOutput.NumItems
                                Case objtypesEnum.objtypePumpSummary
                                    If .JctType = JunctionTypeEnum.PUMP Then
                                        Call AddOutputGridRow(MSOutput, ObjIndex, ObjIndex, Tag, CurrentScen, Slot,
                                                              GetTransFileIndexFromTag(FileSlot, TransObjTypeEnum.TransObjTypePump, Tag))
                                    End If
                                Case objtypesEnum.objtypeValveSummary
                                    Select Case .JctType
                                        Case JunctionTypeEnum.VALVE, JunctionTypeEnum.CONTROL_VALVE, JunctionTypeEnum.CHECK_VALVE, JunctionTypeEnum.RELIEF_VALVE
                                            ' The valve summary reads the signed tag back from ObjTypeIndex.
                                            Call AddOutputGridRow(MSOutput, ObjIndex, ObjIndex, Tag, CurrentScen, Slot, Tag)
                                        Case JunctionTypeEnum.THREE_WAY_VALVE
                                            ' Upstream and downstream analyses take two consecutive rows.
                                            Call AddOutputGridRow(MSOutput, ObjIndex, ObjIndex, Tag, CurrentScen, Slot, Tag)
                                            Call AddOutputGridRow(MSOutput, -ObjIndex, ObjIndex, Tag, CurrentScen, Slot, -Tag)
                                    End Select
                                Case objtypesEnum.objtypeHexSummary
                                    If .JctType = JunctionTypeEnum.HEAT_EXCH Then
                                        Call AddOutputGridRow(MSOutput, ObjIndex, ObjIndex, Tag, CurrentScen, Slot,
                                                              GetTransFileIndexFromTag(FileSlot, TransObjTypeEnum.TransObjTypeHex, Tag))
                                    End If
                                Case objtypesEnum.objtypeTankSummary
                                    If .JctType = JunctionTypeEnum.TANK Then
                                        Call AddOutputGridRow(MSOutput, ObjIndex, ObjIndex, Tag, CurrentScen, Slot,
                                                              GetTransFileIndexFromTag(FileSlot, TransObjTypeEnum.TransObjTypeTank, Tag))
                                    End If
                            End Select
                        End With
                    Next Row
            End Select
        Next Slot
    End Sub

    ''' <summary>Adds one grid row; the row text is the object's tag number.</summary>
    Private Sub AddOutputGridRow(ByRef MSOutput As MultiScenarioOutput, ByVal ObjIndex As Integer, ByVal CurrentScenObjIndex As Integer,
                                 ByVal Tag As Integer, ByVal ScenIndex As Integer, ByVal Slot As Integer, ByVal ObjTypeIndex As Integer)
        Dim DispText As String = ToSTR(Tag)
        MSOutput.AddGridItem(ObjIndex, CurrentScenObjIndex, Tag, ScenIndex, Slot, DispText, ObjTypeIndex)
    End Sub
End Module
