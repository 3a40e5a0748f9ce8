' Reads the output display preferences for one analysis from keyed input lines into an OutputStyle
' record. For each result table it looks up an Order line of parameter IDs and a matching Units
' line, and pairs them by position. It keeps the IDs that are in range and whose entry in that
' table's module-level parameter list has a non-negative DisplayStatus, storing them as a 1-based
' array with a count that SetOutputParamDisplayStatus then reconciles against the parameter list.
' When an Order line is missing and ScenarioIndex is -1, LoadOutputPrefDefaults supplies that
' table's defaults instead. After the tables it reads single-valued settings (report flags, number
' formatting, output targets, transfer options, titles and colors), each overwritten only when its
' key is found.
Option Strict Off
Option Explicit On
Imports System.Management
Imports DevExpress.XtraEditors
Imports System.ServiceModel.MsmqIntegration
Imports System.Security.Permissions
Imports System.Text.Json
Imports System.Math
Imports System.IO
Imports System.IO.Compression

Partial Module FileIO_Mod

#Region "Load Data"

    ''' <summary>
    ''' Fills LocalOutputUDT in place. ScenarioIndex is only ever compared with -1, which is the
    ''' case where a missing Order line falls back to defaults; with any other index a missing
    ''' section leaves the record's existing array and count untouched. ErrLocation is cleared at
    ''' the start and handed to every lookup.
    ''' </summary>
    Friend Sub BuildOutputData(ByRef ScenarioIndex As Integer, ByRef LocalOutputUDT As OutputStyle, ByRef ErrLocation As String)
        ' n and UnitsPos are read cursors into the Order and Units strings. Sign is the end flag
        ' that GetIntegerData sets, and each table loop stops on the first nonzero value. Vali is
        ' the status from GetStringData, and InLen is the length of the line last looked up, which
        ' is zero when its key is absent.
        Dim n, Vali, Sign, InLen As Integer
        Dim InS, InS2 As String

        'VB6 didn't bother initializing this, but will cause VS2010 to crash (debug mode data checking),
        'so we simply do a dummy initialization here for the variable
        Dim IntVals(15) As Integer

        ' In compiled mode a runtime error skips only the failing statement and execution carries
        ' on. A conversion that raises an error therefore leaves its target field unchanged
        ' instead of aborting the rest of the load.
        If EXE_Mode Then On Error Resume Next
        Dim ValS As String
        Dim UnitsPos As Integer
        Dim SkipFlag As Integer = 0
        ' Passed as the separator argument to every GetIntegerData and GetStringData call, with
        ' the same value for all sections.
        Dim sepComma As Integer = 0
        ' SearchS holds the key of the line being looked up and is reassigned before every
        ' GetInputLine call.
        Dim SearchS As String
        ' ParamID is the ID just read from an Order line. SubIndex is both the 1-based slot for
        ' the next kept entry and, after each table, its kept count; General Section Options
        ' reuses it as a result from GetIntArray.
        Dim ParamID, SubIndex As Integer
        ' UseScenario is reused in the Cost Report section as a not-yet-seen flag for duplicate
        ' IDs, and ChkIndex scans the entries already kept.
        Dim UseScenario As Boolean
        Dim ChkIndex As Integer

        InLen = 0
        ' Cleared on entry, then passed to each GetInputLine call and set explicitly before the
        ' General Section Options parse.
        ErrLocation = ""

        'Used for Order/Units
        SubIndex = 0

        'Now need to write order and units for all outputs
        'Order only written for list outputs, pipes, jcts, pumps and valves, hex
        '   but written for all to keep consistency
        'Also only write for one scenario since is global

        'Pipe data display
        SearchS = "Pipe Data Order"
        ' InLen coming back as zero is the only test used to tell a missing Order line from a
        ' present one; the string itself is not inspected.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then 'pipe data order found
            SearchS = "Pipe Data Units"
            ' The Units line is looked up only after its Order line has been found. InLen is
            ' overwritten here, so from now on it reflects whether the Units line exists, not the
            ' Order line.
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                ' Sign must start at zero. Otherwise a nonzero end flag left over from the
                ' previous table would skip this loop before any ID is examined.
                Sign = 0
                ' n walks the Order line and UnitsPos walks the Units line, and both restart at the
                ' first entry for every section.
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Sized to 198, the largest pipe ID the range check accepts, before filling.
                ' Element 0 stays unused because SubIndex is incremented before each store, so the
                ' first kept entry lands in slot 1.
                ReDim LocalOutputUDT.DisplayOrderPipe(198)
                ' The first ID is read before the loop so that the Do While test sees a Sign from
                ' a real read. Each later ID is read at the bottom of the loop.
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    ' The units entry is read on every pass, even when the ID is later rejected,
                    ' so the Nth units entry always pairs with the Nth ID. Example: with Order
                    ' 5,999,7 and Units a,b,c and clean reads, 5 gets a, 7 gets c, and b is
                    ' discarded along with 999.
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    ' IDs outside 1 to 198 are dropped before they index PipeOutputParams, which
                    ' keeps that lookup in range. A units read that leaves Vali nonzero also drops
                    ' the pair, while the cursors still advance.
                    If Vali = 0 And ParamID > 0 And ParamID <= 198 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If PipeOutputParams(ParamID).DisplayStatus >= 0 Then
                            ' Reached only for parameters whose DisplayStatus in the table is zero
                            ' or more, so a parameter with a negative status never enters the
                            ' order even when the file lists it.
                            SubIndex = SubIndex + 1
                            ' Grows the array by one slot per extra entry only once more than 198
                            ' entries are kept. That can happen here because this section keeps
                            ' repeated IDs.
                            If SubIndex > 198 Then ReDim Preserve LocalOutputUDT.DisplayOrderPipe(SubIndex)
                            With LocalOutputUDT.DisplayOrderPipe(SubIndex)
                                .ParamID = ParamID
                                ' Stores the units text exactly as read from the Units line, tied
                                ' to this ID.
                                .OutputDisplayUnits = ValS
                                'Column of output grid results are to be transferred to
                                .GridColumn = 0  'not used for order input, just set to zero
                            End With
                        End If
                    End If
                    ' Advances n past the ID just used, and its Sign decides whether the loop runs
                    ' again.
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ' Trims the array so its upper bound equals the kept count. If the Units line was
            ' missing, nothing was read and SubIndex is still 0, so the array shrinks to the
            ' unused slot 0 and the count becomes 0 even though an Order line existed.
            ReDim Preserve LocalOutputUDT.DisplayOrderPipe(SubIndex)
            ' The count must match the trimmed upper bound, because later code pairs
            ' NumPipeParamsUsed with DisplayOrderPipe, starting with the call on the next line.
            LocalOutputUDT.NumPipeParamsUsed = SubIndex
            'Make sure all params set to display status, though set to -1 if not displayed
            SetOutputParamDisplayStatus(PipeOutputParams, 198, LocalOutputUDT.DisplayOrderPipe, LocalOutputUDT.NumPipeParamsUsed)
        Else
            ' Pipe defaults are loaded for a missing Order line only when ScenarioIndex is -1. For
            ' any other scenario the record keeps whatever pipe order it already held.
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypePipe, True)
        End If

        ' SubIndex has to be reset before each table because it is both the slot index and the
        ' count written to the record. Without the reset, junction entries would start after the
        ' pipe count.
        SubIndex = 0
        'Jct data display
        SearchS = "Junction Data Order"
        ' The junction table repeats the pipe logic against JctOutputParams, accepting IDs 1 to
        ' 70.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then 'jct data order found
            SearchS = "Junction Data Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Sized to 70 to match the junction range check. Element 0 is left unused as in
                ' every table.
                ReDim LocalOutputUDT.DisplayOrderJct(70)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    ' Same positional pairing as pipes: the units entry was consumed above even if
                    ' this junction ID fails the range or status test.
                    If Vali = 0 And ParamID > 0 And ParamID <= 70 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If JctOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            ' Extends beyond 70 only when repeated IDs push the kept count past
                            ' the junction capacity.
                            If SubIndex > 70 Then ReDim Preserve LocalOutputUDT.DisplayOrderJct(SubIndex)
                            With LocalOutputUDT.DisplayOrderJct(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ' Trimmed even when the Units line was absent, which leaves NumJctParamsUsed at 0.
            ReDim Preserve LocalOutputUDT.DisplayOrderJct(SubIndex)
            LocalOutputUDT.NumJctParamsUsed = SubIndex
            SetOutputParamDisplayStatus(JctOutputParams, 70, LocalOutputUDT.DisplayOrderJct, LocalOutputUDT.NumJctParamsUsed)
        Else
            ' Junction defaults apply to a missing Order line only when ScenarioIndex is -1.
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeJct, True)
        End If
        SubIndex = 0

        'PumpSummary data display
        SearchS = "Pump Summary Order"
        ' Pump summary table, filtered against PumpSumOutputParams with IDs 1 to 55.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then ' pumpsum order
            SearchS = "Pump Summary Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 55, the same bound used by the range check below and passed to
                ' SetOutputParamDisplayStatus.
                ReDim LocalOutputUDT.DisplayOrderPumpSum(55)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 55 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If PumpSumOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 55 Then ReDim Preserve LocalOutputUDT.DisplayOrderPumpSum(SubIndex)
                            With LocalOutputUDT.DisplayOrderPumpSum(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderPumpSum(SubIndex)
            LocalOutputUDT.NumPumpSumParamsUsed = SubIndex
            ' The table, its bound of 55, the order array and the count are passed together, so
            ' all four must stay consistent if the pump summary capacity changes.
            SetOutputParamDisplayStatus(PumpSumOutputParams, 55, LocalOutputUDT.DisplayOrderPumpSum, LocalOutputUDT.NumPumpSumParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypePumpSummary, True)
        End If
        SubIndex = 0

        'ValveSummary data display
        SearchS = "Valve Summary Order"
        ' Valve summary table, filtered against ValveSumOutputParams with IDs 1 to 31.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then ' ValveSum order
            SearchS = "Valve Summary Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 31. An ID of 32 or more is skipped without indexing
                ' ValveSumOutputParams.
                ReDim LocalOutputUDT.DisplayOrderValveSum(31)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 31 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If ValveSumOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 31 Then ReDim Preserve LocalOutputUDT.DisplayOrderValveSum(SubIndex)
                            With LocalOutputUDT.DisplayOrderValveSum(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderValveSum(SubIndex)
            LocalOutputUDT.NumValveSumParamsUsed = SubIndex
            SetOutputParamDisplayStatus(ValveSumOutputParams, 31, LocalOutputUDT.DisplayOrderValveSum, LocalOutputUDT.NumValveSumParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeValveSummary, True)
        End If
        SubIndex = 0

        'HexSummary data display
        SearchS = "Hex Summary Order"
        ' Heat exchanger summary table, filtered against HexSumOutputParams with IDs 1 to 25.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then ' hexsum order
            SearchS = "Hex Summary Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 25, matching the range check and the bound passed to
                ' SetOutputParamDisplayStatus.
                ReDim LocalOutputUDT.DisplayOrderHexSum(25)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 25 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If HexSumOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 25 Then ReDim Preserve LocalOutputUDT.DisplayOrderHexSum(SubIndex)
                            With LocalOutputUDT.DisplayOrderHexSum(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderHexSum(SubIndex)
            LocalOutputUDT.NumHexSumParamsUsed = SubIndex
            SetOutputParamDisplayStatus(HexSumOutputParams, 25, LocalOutputUDT.DisplayOrderHexSum, LocalOutputUDT.NumHexSumParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeHexSummary, True)
        End If
        SubIndex = 0

        'TankSummary data display
        SearchS = "Tank Summary Order"
        ' Tank summary table, filtered against TankSumOutputParams with IDs 1 to 16.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then ' TankSum order
            SearchS = "Tank Summary Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 16. Example: Order 2,20,4 keeps 2 and 4 with a count of 2, and the
                ' units entry paired with 20 is discarded.
                ReDim LocalOutputUDT.DisplayOrderTankSum(16)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 16 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If TankSumOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 16 Then ReDim Preserve LocalOutputUDT.DisplayOrderTankSum(SubIndex)
                            With LocalOutputUDT.DisplayOrderTankSum(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderTankSum(SubIndex)
            LocalOutputUDT.NumTankSumParamsUsed = SubIndex
            SetOutputParamDisplayStatus(TankSumOutputParams, 16, LocalOutputUDT.DisplayOrderTankSum, LocalOutputUDT.NumTankSumParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeTankSummary, True)
        End If
        SubIndex = 0

        'PumpTransient data display
        SearchS = "Pump Transient Order"
        ' The pump transient table writes DisplayOrderPumpTrans but counts into
        ' NumPumpTransSumParamsUsed and filters against PumpTransSumOutputParams. All three names
        ' must change together.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then ' pumptrans order
            SearchS = "Pump Transient Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 55, the same as the pump summary, but checked against a separate
                ' parameter table.
                ReDim LocalOutputUDT.DisplayOrderPumpTrans(55)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 55 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If PumpTransSumOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 55 Then ReDim Preserve LocalOutputUDT.DisplayOrderPumpTrans(SubIndex)
                            With LocalOutputUDT.DisplayOrderPumpTrans(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderPumpTrans(SubIndex)
            LocalOutputUDT.NumPumpTransSumParamsUsed = SubIndex
            SetOutputParamDisplayStatus(PumpTransSumOutputParams, 55, LocalOutputUDT.DisplayOrderPumpTrans, LocalOutputUDT.NumPumpTransSumParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypePumpTransient, True)
        End If
        SubIndex = 0

        'ValveTransient data display
        SearchS = "Valve Transient Order"
        ' Valve transient table, filtered against ValveTransSumOutputParams with IDs 1 to 31. Its
        ' array is DisplayOrderValveTrans and its count is NumValveTransSumParamsUsed.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then 'valvetrans order found
            SearchS = "Valve Transient Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 31, matching the valve summary bound while using its own parameter
                ' table.
                ReDim LocalOutputUDT.DisplayOrderValveTrans(31)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 31 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If ValveTransSumOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 31 Then ReDim Preserve LocalOutputUDT.DisplayOrderValveTrans(SubIndex)
                            With LocalOutputUDT.DisplayOrderValveTrans(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderValveTrans(SubIndex)
            LocalOutputUDT.NumValveTransSumParamsUsed = SubIndex
            SetOutputParamDisplayStatus(ValveTransSumOutputParams, 31, LocalOutputUDT.DisplayOrderValveTrans, LocalOutputUDT.NumValveTransSumParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeValveTransient, True)
        End If
        SubIndex = 0

        'HexTrans data display
        SearchS = "Hex Transient Order"
        ' Heat exchanger transient table, filtered against HexTransSumOutputParams with IDs 1 to
        ' 25.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then ' hextrans order
            SearchS = "Hex Transient Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ReDim LocalOutputUDT.DisplayOrderHexTrans(25)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 25 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If HexTransSumOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 25 Then ReDim Preserve LocalOutputUDT.DisplayOrderHexTrans(SubIndex)
                            With LocalOutputUDT.DisplayOrderHexTrans(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderHexTrans(SubIndex)
            LocalOutputUDT.NumHexTransSumParamsUsed = SubIndex
            SetOutputParamDisplayStatus(HexTransSumOutputParams, 25, LocalOutputUDT.DisplayOrderHexTrans, LocalOutputUDT.NumHexTransSumParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeHexTransient, True)
        End If
        SubIndex = 0

        'TankTrans data display
        SearchS = "Tank Transient Order"
        ' Tank transient table, filtered against TankTransSumOutputParams with IDs 1 to 16.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then ' Tanktrans order
            SearchS = "Tank Transient Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ReDim LocalOutputUDT.DisplayOrderTankTrans(16)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 16 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If TankTransSumOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 16 Then ReDim Preserve LocalOutputUDT.DisplayOrderTankTrans(SubIndex)
                            With LocalOutputUDT.DisplayOrderTankTrans(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderTankTrans(SubIndex)
            LocalOutputUDT.NumTankTransSumParamsUsed = SubIndex
            SetOutputParamDisplayStatus(TankTransSumOutputParams, 16, LocalOutputUDT.DisplayOrderTankTrans, LocalOutputUDT.NumTankTransSumParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeTankTransient, True)
        End If
        SubIndex = 0

        'Pipe Optimization data display
        SearchS = "Pipe Sizing Order"
        ' Pipe sizing table, keyed as Pipe Sizing. It fills DisplayOrderPipeOpt from
        ' PipeOptOutputParams, and its defaults use objtypePipeOptOutput.
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then 'pipeopt order
            SearchS = "Pipe Sizing Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 19, matching the range check and the bound passed on after the loop.
                ReDim LocalOutputUDT.DisplayOrderPipeOpt(19)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 19 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If PipeOptOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 19 Then ReDim Preserve LocalOutputUDT.DisplayOrderPipeOpt(SubIndex)
                            With LocalOutputUDT.DisplayOrderPipeOpt(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderPipeOpt(SubIndex)
            LocalOutputUDT.NumPipeOptParamsUsed = SubIndex
            SetOutputParamDisplayStatus(PipeOptOutputParams, 19, LocalOutputUDT.DisplayOrderPipeOpt, LocalOutputUDT.NumPipeOptParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypePipeOptOutput, True)
        End If

        ' The pipe heat transfer table fills DisplayOrderPipeHT from PipeHTOutputParams with IDs 1
        ' to 30.
        SubIndex = 0
        'Pipe Insulation data display
        SearchS = "Pipe HT Data Order"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then 'pipeheattrans order
            SearchS = "Pipe HT Data Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 30, matching the range check below.
                ReDim LocalOutputUDT.DisplayOrderPipeHT(30)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 30 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If PipeHTOutputParams(ParamID).DisplayStatus >= 0 Then
                            SubIndex = SubIndex + 1
                            If SubIndex > 30 Then ReDim Preserve LocalOutputUDT.DisplayOrderPipeHT(SubIndex)
                            With LocalOutputUDT.DisplayOrderPipeHT(SubIndex)
                                .ParamID = ParamID
                                .OutputDisplayUnits = ValS
                                .GridColumn = 0
                            End With
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ReDim Preserve LocalOutputUDT.DisplayOrderPipeHT(SubIndex)
            LocalOutputUDT.NumPipeHTParamsUsed = SubIndex
            SetOutputParamDisplayStatus(PipeHTOutputParams, 30, LocalOutputUDT.DisplayOrderPipeHT, LocalOutputUDT.NumPipeHTParamsUsed)
        Else
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypePipeHTOutput, True)
        End If

        'Cost Report data display
        SubIndex = 0
        ' The Cost Report table differs from the others: a repeated ID is kept only at its first
        ' position.
        SearchS = "Cost Report Order"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            SearchS = "Cost Report Units"
            GetInputLine(SearchS, InLen, InS2, ErrLocation)
            If InLen = 0 And SkipFlag <> 0 Then Exit Sub
            If InLen > 0 Then
                Sign = 0
                n = 1
                Vali = 0
                UnitsPos = 1
                ' Capacity 23, matching the range check and the bound passed to
                ' SetOutputParamDisplayStatus.
                ReDim LocalOutputUDT.DisplayOrderCostReport(23)
                GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Do While Sign = 0
                    GetStringData(InS2, UnitsPos, sepComma, ValS, Vali, True)
                    If Vali = 0 And ParamID > 0 And ParamID <= 23 Then
                        'Add another input line to arrays as long as '` is not encountered first
                        If CostReportOutputParams(ParamID).DisplayStatus >= 0 Then
                            ' Linear scan of the entries kept so far. Example: Order 3,5,3 with
                            ' Units a,b,c keeps 3 with a and 5 with b, and the second 3 and its
                            ' units c are skipped.
                            UseScenario = True
                            ' With SubIndex at 0 this loop does not run, so the first valid ID is
                            ' always kept.
                            For ChkIndex = 1 To SubIndex
                                If LocalOutputUDT.DisplayOrderCostReport(ChkIndex).ParamID = ParamID Then
                                    UseScenario = False
                                    Exit For
                                End If
                            Next
                            If UseScenario Then
                                SubIndex = SubIndex + 1
                                If SubIndex > 23 Then ReDim Preserve LocalOutputUDT.DisplayOrderCostReport(SubIndex)
                                With LocalOutputUDT.DisplayOrderCostReport(SubIndex)
                                    .ParamID = ParamID
                                    .OutputDisplayUnits = ValS
                                    .GridColumn = 0
                                End With
                            End If
                        End If
                    End If
                    GetIntegerData(InS, n, sepComma, ParamID, Sign)
                Loop
            End If
            ' Trimmed to the number of distinct IDs kept.
            ReDim Preserve LocalOutputUDT.DisplayOrderCostReport(SubIndex)
            LocalOutputUDT.NumCostReportParamsUsed = SubIndex
            SetOutputParamDisplayStatus(CostReportOutputParams, 23, LocalOutputUDT.DisplayOrderCostReport, LocalOutputUDT.NumCostReportParamsUsed)
        Else
            ' Cost report defaults apply only when ScenarioIndex is -1 and the Order line is
            ' missing.
            If ScenarioIndex = -1 Then LoadOutputPrefDefaults(LocalOutputUDT, objtypesEnum.objtypeCostReport, True)
        End If

        ' Every single-valued setting from here on follows the same rule: the field is written
        ' only when its key is found. An absent key keeps the value the record already had, and no
        ' default is applied even when ScenarioIndex is -1.
        SearchS = "Show Optimized Only"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' Stored as an integer flag through CInteger, as are most settings below.
            LocalOutputUDT.ShowOptOnly = CInteger(InS, False)
        End If

        SearchS = "Highlight Sized"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.HighlightOpt = CInteger(InS, False)
        End If

        SearchS = "Dont Show Zero Cost"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.DontShowZeroCost = CInteger(InS, False)
        End If

        SearchS = "Group Pipe Costs"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.GroupPipeCosts = CInteger(InS, False)
        End If

        SearchS = "Show Subtotals Only"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.ShowSubTotalsOnly = CInteger(InS, False)
        End If

        SearchS = "Unit Style"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' Unit Style is read as a plain integer and stored without range checking.
            LocalOutputUDT.UnitStyle = CInteger(InS, False)
        End If

        SearchS = "SubtotalNumDecimal"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The decimal counts for subtotals and items are stored as read, without bounds
            ' checks.
            LocalOutputUDT.SubtotalNumDecimal = CInteger(InS, False)
        End If

        SearchS = "ItemsNumDecimal"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.ItemsNumDecimal = CInteger(InS, False)
        End If

        SearchS = "General Section Options"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' IntVals is seeded with the record's current values at positions 8 to 13 and 15
            ' before parsing, so those slots hold the old settings unless the parse overwrites
            ' them.
            IntVals(8) = LocalOutputUDT.BalanceDetail
            IntVals(9) = LocalOutputUDT.ShowControlValves
            IntVals(10) = LocalOutputUDT.ShowReliefValves
            IntVals(11) = LocalOutputUDT.ShowCheckValves
            IntVals(12) = LocalOutputUDT.ShowRegularValves
            IntVals(13) = LocalOutputUDT.DetailedOptControls
            IntVals(15) = LocalOutputUDT.ShowThreeWayValves
            ' Reused as an output. The checks below treat its value after GetIntArray as the
            ' highest position filled from the line.
            SubIndex = -1
            ' Set so that anything GetIntArray records through ErrLocation names this line. It
            ' stays set until the final check at the end of the routine.
            ErrLocation = "General Section Options"
            GetIntArray(InS, 1, SubIndex, IntVals, Sign, ErrLocation, True)
            ' Position 8 is applied only when the line reaches it, so a short line keeps the
            ' current BalanceDetail.
            If SubIndex >= 8 Then LocalOutputUDT.BalanceDetail = IntVals(8)
            ' Once the line reaches position 9, all five valve-type flags are set True whatever
            ' the file holds at positions 9 to 12 and 15. Those positions are parsed but not
            ' applied.
            If SubIndex >= 9 Then
                'Always include these, filtered by options
                LocalOutputUDT.ShowControlValves = True
                LocalOutputUDT.ShowReliefValves = True
                LocalOutputUDT.ShowCheckValves = True
                LocalOutputUDT.ShowRegularValves = True
                LocalOutputUDT.ShowThreeWayValves = True
            End If
            ' Example: a line of 10 values gives SubIndex 10, which applies BalanceDetail and the
            ' valve flags but leaves DetailedOptControls unchanged.
            If SubIndex >= 13 Then LocalOutputUDT.DetailedOptControls = IntVals(13)
        End If

        'End Gen Section Options
        SearchS = "Wrap Headers"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' Wrap Headers and the numeric formatting keys that follow (Digits, Use Exponential,
            ' Column Alignment, Magnitude Limit) are each stored as integers.
            LocalOutputUDT.WrapHeaders = CInteger(InS, False)
        End If

        SearchS = "Digits"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.Digits = CInteger(InS, False)
        End If

        SearchS = "Use Exponential"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.Exponential = CInteger(InS, False)
        End If
        SearchS = "Column Alignment"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.DecAlign = CInteger(InS, False)
        End If
        SearchS = "Magnitude Limit"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.Limit = CInteger(InS, False)
        End If
        ' The printer and file output targets are separate keys, so either can be present without
        ' the other.
        SearchS = "Output To Printer"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.OutputToPrinter = CInteger(InS, False)
        End If
        SearchS = "Output To File"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.OutputToFile = CInteger(InS, False)
        End If
        'Check for this being an output stream from Baseline w/ intended transfer results
        'These are recorded for the current Analysis file but only used to .INP nodes for the appropriate output file
        SearchS = "Auto Transfer Results"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' Stored as an integer flag, like the two transfer settings after it.
            LocalOutputUDT.AutoTransfer = CInteger(InS, False)
        End If
        SearchS = "Transfer Valve State"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.XferValveState = CInteger(InS, False)
        End If
        SearchS = "Save Model After Transfer"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.SaveModel = CInteger(InS, False)
        End If
        SearchS = "Analysis Title"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The title is stored as the raw line text with no conversion.
            LocalOutputUDT.Title = InS
        End If

        'New Notes Storage Area
        SearchS = "Analysis Reference"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        ' Unlike the title, the reference text passes through AddNotesCRLF before it is stored.
        If InLen > 0 Then LocalOutputUDT.OutputReference = AddNotesCRLF(InS, "", True)


        SearchS = "TimeFormat"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' TimeFormat is kept as text, not converted to a number.
            LocalOutputUDT.TimeFormat = InS
        End If

        SearchS = "MultiScenOutput"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The multi-scenario display choice is stored as an integer.
            LocalOutputUDT.MultiScenDisplay = CInteger(InS, False)
        End If

        'Colors
        SearchS = "DAReverseColors"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' Converted with CBoolean rather than CInteger, so this field and ShowGridsBW hold
            ' booleans.
            LocalOutputUDT.DesignAlertReverseColors = CBoolean(InS)
        End If

        SearchS = "DABackColor"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The stored integer is an OLE color, which FromOle turns into a System.Drawing.Color.
            ' Example: 255 becomes pure red, because the low byte of an OLE color is the red
            ' channel.
            LocalOutputUDT.DesignAlertBackColor = System.Drawing.ColorTranslator.FromOle(CInteger(InS, False))
        End If

        SearchS = "DAForeColor"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            LocalOutputUDT.DesignAlertForeColor = System.Drawing.ColorTranslator.FromOle(CInteger(InS, False))
        End If

        'DA Grid color settings
        SearchS = "GridHeaderColor" '; color of header row and column
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The header color uses the same OLE integer encoding as the design alert colors.
            LocalOutputUDT.HeaderColor = System.Drawing.ColorTranslator.FromOle(CInteger(InS, False))
        End If

        SearchS = "GridFixedColumnColor" 'colors the fixed columns of the format defined D columns
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The fixed-column color is also decoded with FromOle from an integer.
            LocalOutputUDT.FixedColColor = System.Drawing.ColorTranslator.FromOle(CInteger(InS, False))
        End If

        SearchS = "ShowGridsBW"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' ShowGridsBW is read with CBoolean, like DAReverseColors.
            LocalOutputUDT.ShowGridsBW = CBoolean(InS)
        End If

        SearchS = "ShowResultsDiagCol"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The diagnostic column setting is stored as an integer.
            LocalOutputUDT.ShowResultsDiagCol = CInteger(InS, False)
        End If

        'NFPA Report - Name of Entity to Include
        SearchS = "NFPAGroupName"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The group name passes through AddFluidComma before it is stored, so it is not the
            ' raw line text.
            LocalOutputUDT.NFPAGroupName = AddFluidComma(InS, True)
        End If

        SearchS = "Show Jct Connectors"
        GetInputLine(SearchS, InLen, InS, ErrLocation)
        If InLen = 0 And SkipFlag <> 0 Then Exit Sub
        If InLen > 0 Then
            ' The last setting read, stored as an integer flag.
            LocalOutputUDT.ShowJctConnectors = CInteger(InS, False)
        End If

        ' With SkipFlag at zero, Not SkipFlag evaluates to -1, which counts as true. ErrLocation
        ' is therefore emptied on a normal finish, discarding the General Section Options label
        ' set earlier.
        If Not SkipFlag Then ErrLocation = ""

    End Sub

#End Region

End Module
