' Defines a flat record layout for transient pipe and junction input, with one Single per record.
' SetupAndWriteInputData writes every pipe block and then every junction block. It records where
' each item starts in PipeInputRec and JctInputRec, and where the next block begins in
' StartingTransWHDescRecord. ReadInputData walks the same layout back into PipeInputData,
' PipeLenElev and JctInputData. GetInputDataFromScenario fills those same collections from the
' in-memory model and advances a record counter by the writer's counts, so its record pointers
' agree with the file layout. All three methods measure offsets from StartingPipeInputRecord and
' keep an unused placeholder at index 0 so entries line up with 1-based positions.
Imports System.Text

Partial Friend Class TransientOutputFile

    ''' <summary>Setup and write general transient input data to the out file.</summary>
    ''' <remarks>After setup, this sub also writes the Setup info to the OutFile</remarks>
    Friend Sub SetupAndWriteInputData()

        Dim IsExit As Long                    ' GlobalDeclarations.JctObj(j).IsExitPtr
        Dim TempPtr As Integer
        Dim dummy As Single
        Dim i As Integer, j As Integer
        Dim L As Integer
        Dim rec As Long

        ' rec counts the Singles written since StartingPipeInputRecord, so StartingPipeInputRecord
        ' + rec is the record of the next value. For example, a first pipe with 2 segments uses 10
        ' + 2*2 = 14 records, so the second pipe starts at StartingPipeInputRecord + 14.
        rec = 0

        ' Element 0 stays unused. PipeInputRec(i) is the first record of pipe i's block, which
        ' lets later code address that pipe's values directly.
        ReDim PipeInputRec(GlobalDeclarations.MaxPipeIndex)
        For i = 1 To GlobalDeclarations.MaxPipeIndex
            With GlobalDeclarations.PipeObj(i)
                PipeInputRec(i) = StartingPipeInputRecord + rec
                ' FilePut with no record number writes at the current file position, so the values
                ' land on the records that rec counts only if the file is positioned at
                ' StartingPipeInputRecord on entry. When ASCIIFile is set, this loop writes
                ' nothing and rec does not advance.
                If Not ASCIIFile Then
                    FilePut(OutFileNum, CSng(.rho))
                    FilePut(OutFileNum, CSng(.Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)))
                    FilePut(OutFileNum, CSng(.HToP))
                    ' Junction labels, counts and type codes are stored as Single and converted
                    ' back with CInt by ReadInputData. A Single holds whole numbers exactly only
                    ' up to 16,777,216.
                    FilePut(OutFileNum, CSng(.UpstreamJctLabel))
                    FilePut(OutFileNum, CSng(.DownstreamJctLabel))
                    FilePut(OutFileNum, CSng(.LengthTotalFeet))
                    FilePut(OutFileNum, CSng(.NumLengthSegments))
                    FilePut(OutFileNum, CSng(.BeginElevFeet))
                    ' These two zero slots keep the fixed pipe header at exactly 10 values.
                    ' ReadInputData reads them back as AP and VP at offsets 9 and 10.
                    FilePut(OutFileNum, CSng(0))          'AP is set later if writing length segment data
                    FilePut(OutFileNum, CSng(0))          'VP is set later if writing length segment data
                    rec = rec + 10
                    ' The segment count at offset 7 tells the reader how many length/end-elevation
                    ' pairs follow, so it must be written before the pairs and must equal the
                    ' number of pairs written.
                    For L = 1 To .NumLengthSegments
                        FilePut(OutFileNum, CSng(.LengthSegmentLengthFeet(L)))
                        FilePut(OutFileNum, CSng(.LengthSegmentEndElevFeet(L)))
                        rec = rec + 2
                    Next L
                Else
                End If
            End With
        Next i

        ' The junction block starts immediately after the last pipe value. rec is not reset, so
        ' junction offsets continue from the pipe block.
        StartingJctInputRecord = StartingPipeInputRecord + rec
        ReDim JctInputRec(GlobalDeclarations.MaxJctIndex)

        For j = 1 To GlobalDeclarations.MaxJctIndex
            With GlobalDeclarations.JctObj(j)
                ' Uses the same base and running counter as the pipes, so each junction's record
                ' is absolute within the same numbering.
                JctInputRec(j) = StartingPipeInputRecord + rec
                If Not ASCIIFile Then
                    ' The fixed junction header has eight values in this order: type, two
                    ' elevations, a 0 that the reader stores as Rho, special condition, exit flag,
                    ' a 0 that the reader stores as JctSpecByteFlag, and pipe count. ReadInputData
                    ' expects them at offsets 1 through 8.
                    FilePut(OutFileNum, CSng(.JctType))
                    FilePut(OutFileNum, CSng(.JctElevation(1)))
                    FilePut(OutFileNum, CSng(.JctElevation(2)))
                    FilePut(OutFileNum, CSng(0))
                    FilePut(OutFileNum, CSng(.SpecialCondition))

                    IsExit = CLng(SolveMod.Is_Exit_Type(j))
                    FilePut(OutFileNum, CSng(IsExit))
                    TempPtr = 0
                    FilePut(OutFileNum, CSng(TempPtr))
                    FilePut(OutFileNum, CSng(.NumberOfPipes))
                    rec = rec + 8
                    ' One record per connected pipe follows the header. The pipe count written
                    ' just before must match, because the reader loops that many times.
                    For i = 1 To .NumberOfPipes
                        FilePut(OutFileNum, CSng(.PipeNumber(i)))
                        rec = rec + 1
                    Next i

                    'Invariable to which specific junction type, get the number of input entries we will write in generic junction input
                    FilePut(OutFileNum, CSng(GetNumJctSpecInputItems(CType(.JctType, GlobalDeclarations.JunctionTypeEnum))))
                    ' This count record tells readers of files newer than version 11 how many
                    ' type-specific values follow. It must equal what the Select Case below
                    ' writes: 1 for orifice, spray nozzle, tank and valve, 2 for relief valve, and
                    ' 9 for pump.
                    rec = rec + 1

                    ' Only these six junction types write type-specific values. Any other JctType
                    ' writes nothing after the count record.
                    Select Case .JctType

                        Case ModJctType.diJOrifice
                            ' A non-exit orifice still writes a 0, so the orifice always
                            ' contributes exactly one value.
                            If SolveMod.Is_Exit_Type(j) Then
                                dummy = Junction_Mod.ConvertExitValueToPressure(j, CType(.JOrifice.BackPressureType, GlobalDeclarations.PressureTypeEnum), .JOrifice.BackPressure, .JOrifice.BackPressureUnits, 2)
                                FilePut(OutFileNum, CSng(dummy))
                            Else
                                FilePut(OutFileNum, CSng(0))
                            End If
                            rec = rec + 1

                        ' The pump writes nine values in fixed order: rated speed, exit pressure
                        ' or 0, flow type, AOR high flow, AOR low flow, POR upper, POR lower, pump
                        ' type and transient model.
                        Case ModJctType.diJPump
                            FilePut(OutFileNum, CSng(.JPump.RatedSpeed))
                            If SolveMod.Is_Exit_Type(j) Then
                                dummy = Junction_Mod.ConvertExitValueToPressure(j, CType(.JPump.SubmergedPumpSurfaceType, GlobalDeclarations.PressureTypeEnum), .JPump.SubmergedPumpPressure, .JPump.SubmergedPumpPressureUnits, 1)
                                FilePut(OutFileNum, CSng(dummy))
                            Else
                                FilePut(OutFileNum, CSng(0))
                            End If
                            ' With no current configuration (CurrentConfig of 0 or less), the flow
                            ' type is still written and four -1 values stand in for the AOR and
                            ' POR values, so the pump still contributes nine values.
                            If .JPump.CurrentConfig > 0 Then
                                Dim tmppumpconfig As PumpConfig = .JPump.PumpConfig(.JPump.CurrentConfig)

                                FilePut(OutFileNum, CSng(GlobalDeclarations.JctObj(j).JPump.FlowType))
                                ' AOR flows are scaled into cfs or lbm/s to match FlowType. For
                                ' example, if Convert_To_CFS returned 0.5 for the stored units, a
                                ' high flow of 100 would be written as 50. When no units are
                                ' stored, -1 is written in the slot instead.
                                If CommonStrings.UnitsExist(tmppumpconfig.AORFlowUnits) Then
                                    If GlobalDeclarations.JctObj(j).JPump.FlowType = ModFlowType.diCFS Then
                                        dummy = tmppumpconfig.AORHighFlowFullSpeed * Units_Mod.Convert_To_CFS(tmppumpconfig.AORFlowUnits)
                                    Else
                                        dummy = tmppumpconfig.AORHighFlowFullSpeed * Units_Mod.Convert_To_lbm_s(tmppumpconfig.AORFlowUnits, -1, -1)
                                    End If
                                    FilePut(OutFileNum, dummy)
                                Else
                                    FilePut(OutFileNum, CSng(-1))
                                End If
                                If CommonStrings.UnitsExist(tmppumpconfig.AORFlowUnits) Then
                                    If GlobalDeclarations.JctObj(j).JPump.FlowType = ModFlowType.diCFS Then
                                        dummy = tmppumpconfig.AORLowFlowFullSpeed * Units_Mod.Convert_To_CFS(tmppumpconfig.AORFlowUnits)
                                    Else
                                        dummy = tmppumpconfig.AORLowFlowFullSpeed * Units_Mod.Convert_To_lbm_s(tmppumpconfig.AORFlowUnits, -1, -1)
                                    End If
                                    FilePut(OutFileNum, dummy)
                                Else
                                    FilePut(OutFileNum, CSng(-1))
                                End If
                                FilePut(OutFileNum, tmppumpconfig.PORUpper)
                                FilePut(OutFileNum, tmppumpconfig.PORLower)
                                tmppumpconfig = Nothing
                            Else
                                FilePut(OutFileNum, CSng(GlobalDeclarations.JctObj(j).JPump.FlowType))
                                FilePut(OutFileNum, CSng(-1))
                                FilePut(OutFileNum, CSng(-1))
                                FilePut(OutFileNum, CSng(-1))
                                FilePut(OutFileNum, CSng(-1))
                            End If
                            FilePut(OutFileNum, CSng(.JPump.PumpType))
                            FilePut(OutFileNum, CSng(.JPump.TransientModel))
                            rec = rec + 9

                        Case ModJctType.diJRV_NRV
                            ' The relief valve contributes two values, matching the count of 2
                            ' added below.
                            FilePut(OutFileNum, CSng(.JReliefValve.BackPressureSolver))    '103 writes 101 - JRV_BPS
                            FilePut(OutFileNum, CSng(.JReliefValve.ValveType))    '104 writes 102 - JRV_NRV
                            rec = rec + 2

                        Case ModJctType.diJSprayNzl
                            ' A spray nozzle always writes its converted exit pressure, with no
                            ' Is_Exit_Type check. The orifice and valve write 0 when the junction
                            ' is not an exit.
                            dummy = Junction_Mod.ConvertExitValueToPressure(j, CType(.JSpray.ExitPressureType, GlobalDeclarations.PressureTypeEnum), .JSpray.ExitPressure, .JSpray.ExitPressureUnits, 2)
                            FilePut(OutFileNum, CSng(dummy))
                            rec = rec + 1

                        Case ModJctType.diJTank
                            ' The tank contributes one value, its bottom elevation in feet.
                            FilePut(OutFileNum, CSng(.JTank.BottomTankElevationFt))
                            rec = rec + 1

                        Case ModJctType.diJValve
                            ' As with the orifice, a non-exit valve writes 0, so the valve always
                            ' contributes one value.
                            If SolveMod.Is_Exit_Type(j) Then
                                dummy = Junction_Mod.ConvertExitValueToPressure(j, CType(.JValve.BackPressureType, GlobalDeclarations.PressureTypeEnum), .JValve.BackPressure, .JValve.BackPressureUnits, 2)
                                FilePut(OutFileNum, CSng(dummy))
                            Else
                                FilePut(OutFileNum, CSng(0))

                            End If
                            rec = rec + 1
                    End Select

                Else
                End If
            End With
        Next j

        ' This is the first record after the last junction value, where the transient description
        ' block begins. Both reader methods recompute or keep this same field.
        StartingTransWHDescRecord = StartingPipeInputRecord + rec

    End Sub

    ''' <summary>
    ''' Reads the pipe and junction blocks back in the order SetupAndWriteInputData wrote them,
    ''' tagging each entry from PipeIndexTable and JctIndexTable. In binary mode, each value is
    ''' fetched by explicit record number. In ASCII mode, lines are consumed in sequence, so the
    ''' file must already sit at the first pipe line. FileVersion decides whether the per-junction
    ''' item count is read or derived.
    ''' </summary>
    Private Sub ReadInputData()

        Dim dummy As Single
        Dim DummyString As String
        Dim PipeLenElevKey As String
        Dim PipeElevLen As Tuple(Of Single, Single)
        Dim tmplen As Single
        Dim tmpelev As Single

        'Process pipe input data block
        ReDim PipeInputRec(NumPipesInFile)
        ' rec starts one before the first record, so rec + n is the nth value of the current
        ' block. For example, with StartingPipeInputRecord 50, rho is at 50, area at 51, and VP at
        ' 59.
        Dim rec As Long = StartingPipeInputRecord - 1
        ' Cleared every time the pipe collections are rebuilt from the file.
        PipeZSecCalculaded = False
        PipeInputData = New List(Of PipeInputStruct)
        PipeLenElev = New Dictionary(Of String, Tuple(Of Single, Single))

        Dim temitem As New PipeInputStruct
        ' The placeholder at index 0 makes PipeInputData(i) the i-th pipe in file order, matching
        ' the 1-based PipeIndexTable.
        PipeInputData.Add(temitem)
        For i = 1 To NumPipesInFile
            '  ... Read in the pipe input data one pipe at a time
            PipeInputRec(i) = rec + 1
            temitem = New PipeInputStruct
            ' Assigning Nothing to the structure resets all of its fields to their defaults before
            ' this pipe is filled.
            temitem = Nothing
            ' PipeIndexTable must list pipe tags in the same order the pipe blocks appear in the
            ' file, because position i is the only link between them.
            temitem.PipeTag = PipeIndexTable(i)
            ' Each field has a binary branch at a fixed offset and an ASCII branch that takes the
            ' next line. Both branches consume the ten header values in the writer's order.
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 1)
                temitem.Rho = dummy
            Else
                DummyString = LineInput(OutFileNum)
                temitem.Rho = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 2)
                temitem.Area = dummy
            Else
                DummyString = LineInput(OutFileNum)
                temitem.Area = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 3)
                temitem.HtoP = dummy
            Else
                DummyString = LineInput(OutFileNum)
                temitem.HtoP = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 4)
                ' CInt rounds the stored Single back to a whole tag. Tags written as whole numbers
                ' within Single's exact range come back unchanged.
                temitem.UpJctTag = CInt(dummy)
            Else
                DummyString = LineInput(OutFileNum)
                temitem.UpJctTag = CInt(DummyString)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 5)
                temitem.DownJctTag = CInt(dummy)
            Else
                DummyString = LineInput(OutFileNum)
                temitem.DownJctTag = CInt(DummyString)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 6)
                temitem.LenTotFeet = dummy
            Else
                DummyString = LineInput(OutFileNum)
                temitem.LenTotFeet = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 7)
                temitem.NumLenSegs = CInt(dummy)
            Else
                DummyString = LineInput(OutFileNum)
                temitem.NumLenSegs = CInt(DummyString)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 8)
                temitem.BeginElevFeet = dummy
            Else
                DummyString = LineInput(OutFileNum)
                temitem.BeginElevFeet = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 9)
                temitem.AP = dummy
            Else
                DummyString = LineInput(OutFileNum)
                temitem.AP = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 10)
                temitem.VP = dummy
            Else
                DummyString = LineInput(OutFileNum)
                temitem.VP = CommonNumbers.CSingle(DummyString, False, False)
            End If
            ' The header is 10 records, so the segment pairs start at offset 11.
            rec = rec + 10
            'get the length-elev pairs for each segment and store in dictionary for each pipe:seg
            For seg As Integer = 1 To temitem.NumLenSegs
                rec = rec + 1
                If Not ASCIIFile Then
                    FileGet(OutFileNum, tmplen, rec)
                Else
                    DummyString = LineInput(OutFileNum)
                    tmplen = CommonNumbers.CSingle(DummyString, False, False)
                End If
                rec = rec + 1
                If Not ASCIIFile Then
                    FileGet(OutFileNum, tmpelev, rec)
                Else
                    DummyString = LineInput(OutFileNum)
                    tmpelev = CommonNumbers.CSingle(DummyString, False, False)
                End If
                PipeElevLen = Tuple.Create(Of Single, Single)(tmplen, tmpelev)
                ' The key joins the pipe tag and segment number, for example "12:3" for tag 12,
                ' segment 3. Dictionary.Add throws on a repeated key, so each pipe tag may appear
                ' only once in PipeIndexTable.
                PipeLenElevKey = CStr(temitem.PipeTag) & ":" & CStr(seg)
                PipeLenElev.Add(PipeLenElevKey, PipeElevLen)
            Next
            ' A pipe's end elevation is taken as the end elevation of the last segment read.
            temitem.EndElevFeet = tmpelev
            PipeInputData.Add(temitem)
        Next i

        'Process junction input data block
        ReDim JctInputRec(NumJctsInFile)
        ' The junction block begins on the record after the last pipe pair.
        StartingJctInputRecord = rec + 1
        JctInputData = New List(Of JctInputStruct)
        Dim itemToRead As New JctInputStruct
        JctInputData.Add(itemToRead)
        For k As Integer = 1 To NumJctsInFile
            ' As with pipes, rec + 1 is the junction's first record, and the fixed header occupies
            ' offsets 1 through 8.
            JctInputRec(k) = rec + 1
            itemToRead = New JctInputStruct
            itemToRead = Nothing
            itemToRead.JctTag = JctIndexTable(k)
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 1)
                itemToRead.JctType = CInt(dummy)
            Else
                DummyString = LineInput(OutFileNum)
                itemToRead.JctType = CInt(DummyString)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 2)
                itemToRead.UpElev = dummy
            Else
                DummyString = LineInput(OutFileNum)
                itemToRead.UpElev = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 3)
                itemToRead.DownElev = dummy
            Else
                DummyString = LineInput(OutFileNum)
                itemToRead.DownElev = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 4)
                ' The writer puts a 0 in this fourth slot, so Rho reads back as 0 for files
                ' produced by SetupAndWriteInputData.
                itemToRead.Rho = dummy
            Else
                DummyString = LineInput(OutFileNum)
                itemToRead.Rho = CommonNumbers.CSingle(DummyString, False, False)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 5)
                itemToRead.SpecCond = CInt(dummy)
            Else
                DummyString = LineInput(OutFileNum)
                itemToRead.SpecCond = CInt(DummyString)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 6)
                itemToRead.IsExitType = CInt(dummy)
            Else
                DummyString = LineInput(OutFileNum)
                itemToRead.IsExitType = CInt(DummyString)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 7)
                ' The seventh slot is written as 0 by SetupAndWriteInputData.
                itemToRead.JctSpecByteFlag = CInt(dummy)
            Else
                DummyString = LineInput(OutFileNum)
                itemToRead.JctSpecByteFlag = CInt(DummyString)
            End If
            If Not ASCIIFile Then
                FileGet(OutFileNum, dummy, rec + 8)
                itemToRead.NumPipes = CInt(dummy)
            Else
                DummyString = LineInput(OutFileNum)
                itemToRead.NumPipes = CInt(DummyString)
            End If
            rec = rec + 8
            'create PipeTagList
            Dim PipeTagList As New StringBuilder
            For pTag As Integer = 1 To itemToRead.NumPipes
                rec = rec + 1
                Dim tmptag As Integer
                If Not ASCIIFile Then
                    FileGet(OutFileNum, dummy, rec)
                    tmptag = CInt(dummy)
                Else
                    DummyString = LineInput(OutFileNum)
                    tmptag = CInt(DummyString)
                End If
                If pTag = 1 Then
                    PipeTagList.Append(tmptag.ToString)
                Else
                    PipeTagList.Append(":").Append(tmptag.ToString)
                End If
            Next
            itemToRead.PipeTagList = PipeTagList.ToString
            Dim numjctitemstowrite As Integer  'the number of JctSpecData (code 103+) entries
            ' Files of version 11 or older have no count record, so the count is derived from the
            ' junction type and rec does not move. Newer files store the count immediately after
            ' the pipe list.
            If FileVersion <= 11 Then
                numjctitemstowrite = GetNumJctSpecInputItems(CType(itemToRead.JctType, GlobalDeclarations.JunctionTypeEnum))
            Else
                rec = rec + 1
                If Not ASCIIFile Then
                    FileGet(OutFileNum, dummy, rec)
                    numjctitemstowrite = CInt(dummy)
                Else
                    DummyString = LineInput(OutFileNum)
                    numjctitemstowrite = CInt(DummyString)
                End If
            End If
            Dim tmpJctSpecData As New StringBuilder
            ' The type-specific values are kept as colon-joined text rather than typed fields. A
            ' relief valve with values 1 and 0 becomes "1:0", and a count of 0 leaves an empty
            ' string.
            For v As Integer = 1 To numjctitemstowrite
                rec = rec + 1
                If Not ASCIIFile Then
                    FileGet(OutFileNum, dummy, rec)
                Else
                    DummyString = LineInput(OutFileNum)
                    dummy = CommonNumbers.CSingle(DummyString, False, False)
                End If
                If v = 1 Then
                    tmpJctSpecData.Append(dummy.ToString)
                Else
                    tmpJctSpecData.Append(":").Append(dummy.ToString)
                End If
            Next
            itemToRead.JctSpecData = tmpJctSpecData.ToString
            JctInputData.Add(itemToRead)
        Next k

        ' The transient description block starts right after the last junction value that was
        ' read.
        StartingTransWHDescRecord = rec + 1

    End Sub

    ''' <summary>
    ''' Builds the same PipeInputData, PipeLenElev and JctInputData as ReadInputData, but from the
    ''' live pipe and junction objects instead of the file. It advances rec by the writer's per-item
    ''' counts, so PipeInputRec and JctInputRec hold the records where SetupAndWriteInputData places
    ''' each block. StartingPipeInputRecord and both tag tables must be set first.
    ''' </summary>
    Private Sub GetInputDataFromScenario()

        Dim tmppipeindex As Integer
        Dim PipeLenElevKey As String
        Dim tmpJctIndex As Integer
        Dim PipeElevLen As Tuple(Of Single, Single)
        Dim tmplen As Single
        Dim tmpelev As Single

        'Process pipe input data block
        ReDim PipeInputRec(NumPipesInFile)
        PipeZSecCalculaded = False
        PipeInputData = New List(Of PipeInputStruct)
        PipeLenElev = New Dictionary(Of String, Tuple(Of Single, Single))

        Dim temitem As New PipeInputStruct
        PipeInputData.Add(temitem)
        ' Offsets count from 0 and are added to StartingPipeInputRecord, mirroring the writer
        ' rather than ReadInputData's minus-one start.
        Dim rec As Long = 0
        For i = 1 To NumPipesInFile
            '  ... Read in the pipe input data one pipe at a time
            PipeInputRec(i) = StartingPipeInputRecord + rec
            temitem = New PipeInputStruct
            temitem = Nothing
            temitem.PipeTag = PipeIndexTable(i)
            ' Pipe objects are stored by index, not tag, so the tag from the file-order table is
            ' mapped to an index before reading the model.
            tmppipeindex = Workspace_Mod.PipeIndexFromTag(temitem.PipeTag)
            With GlobalDeclarations.PipeObj(tmppipeindex)
                temitem.Rho = .rho
                temitem.Area = .Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)
                temitem.HtoP = .HToP
                temitem.UpJctTag = .UpstreamJctLabel
                temitem.DownJctTag = .DownstreamJctLabel
                temitem.LenTotFeet = .LengthTotalFeet
                temitem.NumLenSegs = .NumLengthSegments
                temitem.BeginElevFeet = .BeginElevFeet
                ' AP and VP are 0 because the writer stores zeros in those slots.
                temitem.AP = 0
                temitem.VP = 0
                ' The 10 header records are counted even though nothing is read, which keeps later
                ' record pointers aligned with the writer.
                rec = rec + 10
                'get the length-elev pairs for each segment and store in dictionary for each pipe:seg
                For seg As Integer = 1 To temitem.NumLenSegs
                    tmplen = .LengthSegmentLengthFeet(seg)
                    tmpelev = .LengthSegmentEndElevFeet(seg)
                    PipeElevLen = Tuple.Create(Of Single, Single)(tmplen, tmpelev)
                    ' Uses the same "tag:segment" key format as ReadInputData, so PipeLenElev is
                    ' looked up the same way whichever method filled it.
                    PipeLenElevKey = temitem.PipeTag & ":" & seg
                    PipeLenElev.Add(PipeLenElevKey, PipeElevLen)
                    rec = rec + 2
                Next
                temitem.EndElevFeet = tmpelev
            End With
            PipeInputData.Add(temitem)
        Next i

        'Process junction input data block
        ReDim JctInputRec(NumJctsInFile)
        JctInputData = New List(Of JctInputStruct)
        Dim itemToRead As New JctInputStruct
        JctInputData.Add(itemToRead)
        For k As Integer = 1 To NumJctsInFile
            JctInputRec(k) = StartingPipeInputRecord + rec
            itemToRead = New JctInputStruct
            itemToRead = Nothing
            itemToRead.JctTag = JctIndexTable(k)
            ' Junction objects are also stored by index, so the tag is mapped to an index before
            ' reading its properties.
            tmpJctIndex = Workspace_Mod.JctIndexFromTag(itemToRead.JctTag)
            With GlobalDeclarations.JctObj(tmpJctIndex)
                itemToRead.JctType = .JctType
                itemToRead.UpElev = .JctElevation(1)
                itemToRead.DownElev = .JctElevation(2)
                ' Rho and JctSpecByteFlag are 0, matching the zeros the writer puts in those
                ' header slots.
                itemToRead.Rho = 0
                itemToRead.SpecCond = .SpecialCondition
                itemToRead.IsExitType = CInt(SolveMod.Is_Exit_Type(tmpJctIndex))
                itemToRead.JctSpecByteFlag = 0
                itemToRead.NumPipes = .NumberOfPipes
                ' The junction header counts 8 records, plus one per connected pipe below.
                rec = rec + 8
                Dim JctPipeList As New StringBuilder
                For pTag As Integer = 1 To itemToRead.NumPipes
                    If pTag = 1 Then
                        JctPipeList.Append(.PipeNumber(pTag).ToString)
                    Else
                        JctPipeList.Append(":").Append(.PipeNumber(pTag).ToString)
                    End If
                    rec = rec + 1
                Next
                itemToRead.PipeTagList = JctPipeList.ToString
                ' The writer's count of type-specific items follows the pipe list.
                rec += 1
                Dim tmpJctSpecData As New StringBuilder
                ' Builds the colon-joined text of the same values the writer emits, in the same
                ' order. rec advances by the same per-type counts: 1 for orifice, 9 for pump, 2
                ' for relief valve, and 1 each for spray nozzle, tank and valve.
                Select Case .JctType
                    Case ModJctType.diJOrifice
                        If SolveMod.Is_Exit_Type(tmpJctIndex) Then
                            tmpelev = Junction_Mod.ConvertExitValueToPressure(tmpJctIndex, CType(.JOrifice.BackPressureType, GlobalDeclarations.PressureTypeEnum), .JOrifice.BackPressure, .JOrifice.BackPressureUnits, 2)
                        Else
                            tmpelev = 0
                        End If
                        tmpJctSpecData.Append(tmpelev.ToString)
                        rec += 1
                    Case ModJctType.diJPump
                        ' Pump values follow the writer's order: rated speed, exit pressure or 0,
                        ' flow type, AOR high, AOR low, POR upper, POR lower, pump type and
                        ' transient model.
                        tmpJctSpecData.Append(.JPump.RatedSpeed.ToString)
                        If SolveMod.Is_Exit_Type(tmpJctIndex) Then
                            tmpelev = Junction_Mod.ConvertExitValueToPressure(tmpJctIndex, CType(.JPump.SubmergedPumpSurfaceType, GlobalDeclarations.PressureTypeEnum), .JPump.SubmergedPumpPressure, .JPump.SubmergedPumpPressureUnits, 1)
                            tmpJctSpecData.Append(":").Append(tmpelev.ToString)
                        Else
                            tmpelev = 0
                            tmpJctSpecData.Append(":").Append(tmpelev.ToString)
                        End If
                        Dim tmppumpconfig As PumpConfig = .JPump.PumpConfig(.JPump.CurrentConfig)
                        tmpJctSpecData.Append(":").Append(GlobalDeclarations.JctObj(tmpJctIndex).JPump.FlowType.ToString)
                        ' AOR flows are scaled to cfs or lbm/s according to FlowType, the same as
                        ' in the writer.
                        If CommonStrings.UnitsExist(tmppumpconfig.AORFlowUnits) Then
                            If GlobalDeclarations.JctObj(tmpJctIndex).JPump.FlowType = ModFlowType.diCFS Then
                                tmpelev = tmppumpconfig.AORHighFlowFullSpeed * Units_Mod.Convert_To_CFS(tmppumpconfig.AORFlowUnits)
                            Else
                                tmpelev = tmppumpconfig.AORHighFlowFullSpeed * Units_Mod.Convert_To_lbm_s(tmppumpconfig.AORFlowUnits, -1, -1)
                            End If
                        Else
                            tmpelev = CSng(Common_Mod.GetSpecialOutputFlags(3, False))
                        End If
                        tmpJctSpecData.Append(":").Append(tmpelev.ToString)
                        If CommonStrings.UnitsExist(tmppumpconfig.AORFlowUnits) Then
                            If GlobalDeclarations.JctObj(tmpJctIndex).JPump.FlowType = ModFlowType.diCFS Then
                                tmpelev = tmppumpconfig.AORLowFlowFullSpeed * Units_Mod.Convert_To_CFS(tmppumpconfig.AORFlowUnits)
                            Else
                                tmpelev = tmppumpconfig.AORLowFlowFullSpeed * Units_Mod.Convert_To_lbm_s(tmppumpconfig.AORFlowUnits, -1, -1)
                            End If
                        Else
                            tmpelev = CSng(Common_Mod.GetSpecialOutputFlags(3, False))
                        End If
                        tmpJctSpecData.Append(":").Append(tmpelev.ToString)
                        tmpJctSpecData.Append(":").Append(tmppumpconfig.PORUpper.ToString)
                        tmpJctSpecData.Append(":").Append(tmppumpconfig.PORLower.ToString)
                        tmppumpconfig = Nothing
                        tmpJctSpecData.Append(":").Append(.JPump.PumpType.ToString)
                        tmpJctSpecData.Append(":").Append(.JPump.TransientModel.ToString)
                        rec += 9
                    Case ModJctType.diJRV_NRV
                        tmpJctSpecData.Append(.JReliefValve.BackPressureSolver.ToString)    '103 writes 101 - JRV_BPS
                        tmpJctSpecData.Append(":").Append(.JReliefValve.ValveType.ToString)  '104 writes 102 - JRV_NRV
                        rec += 2
                    Case ModJctType.diJSprayNzl
                        tmpelev = Junction_Mod.ConvertExitValueToPressure(tmpJctIndex, CType(.JSpray.ExitPressureType, GlobalDeclarations.PressureTypeEnum), .JSpray.ExitPressure, .JSpray.ExitPressureUnits, 2)
                        tmpJctSpecData.Append(tmpelev.ToString)
                        rec += 1
                    Case ModJctType.diJTank
                        tmpJctSpecData.Append(.JTank.BottomTankElevationFt.ToString)
                        rec += 1
                    Case ModJctType.diJValve
                        If SolveMod.Is_Exit_Type(tmpJctIndex) Then
                            tmpelev = Junction_Mod.ConvertExitValueToPressure(tmpJctIndex, CType(.JValve.BackPressureType, GlobalDeclarations.PressureTypeEnum), .JValve.BackPressure, .JValve.BackPressureUnits, 2)
                            tmpJctSpecData.Append(tmpelev.ToString)
                        Else
                            tmpelev = 0
                            tmpJctSpecData.Append(tmpelev.ToString)
                        End If
                        rec += 1
                End Select
                ' Junction types not handled above leave JctSpecData empty and add no records
                ' after the count.
                itemToRead.JctSpecData = tmpJctSpecData.ToString
            End With
            ' Junctions are appended in file order after the index-0 placeholder, so
            ' JctInputData(k) corresponds to JctIndexTable(k).
            JctInputData.Add(itemToRead)
        Next k

    End Sub

End Class
