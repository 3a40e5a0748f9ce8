' Builds the default layout of each output results table into an OutputStyle record, and resets
' the shared ParameterData defaults. For every category selected, LoadOutputPrefDefaults runs the
' same three steps on that category's 1-based parameter table. First it slots each qualifying
' entry by its AppDefault rank. Then it compacts those slots into the style's display-order array
' with default units. Finally it passes the table and the array to SetOutputParamDisplayStatus.
' When all categories are requested and LoadGeneral is set, it also resets the style's formatting,
' output, colour and display flags. LoadParamPrefDefaults is independent: it overwrites
' ParameterData fields in place, copying two of them from GeneralPref.
Partial Module ComponentData

#Region " Data Structures "

#End Region

    ''' <summary>
    ''' Fills LocalUDT in place. OutputType picks one category, or objtypeBoth for every category in
    ''' turn. LoadGeneral is only looked at when OutputType is objtypeBoth; a single-category call
    ''' never touches the general settings. SetCostReportDefault runs on every call, whatever
    ''' OutputType is.
    ''' </summary>
    Friend Sub LoadOutputPrefDefaults(ByRef LocalUDT As OutputStyle, _
            Optional ByRef OutputType As objtypesEnum = objtypesEnum.objtypeBoth, Optional ByRef LoadGeneral As Boolean = True)
        ' Scratch table indexed by AppDefault rank, holding the parameter's index in its source
        ' table. Zero marks an empty rank, because ReDim clears it before each category.
        Dim DefOrder() As Integer
        ' Parallel to DefOrder: the units text for the parameter in the same rank slot.
        Dim DefUnits() As String
        ' Used twice in each block. First it counts qualifying entries so the display array can be
        ' sized. Then it is reset and used as the write position, so its final value is the number
        ' of elements actually filled.
        Dim DefCnt As Integer
        Dim index As Integer
        ' These two receive the grid header colours from SetGridHeaderColorDefaults near the end;
        ' they are only used when general settings are loaded.
        Dim LngColor As System.Drawing.Color
        Dim CtlColor As System.Drawing.Color
        Dim o As OutputParameter

        ' Pipe block, covering entries 1 to 198 of PipeOutputParams. Every later block repeats
        ' this pattern with its own table, bound and target fields.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypePipe Then
            DefCnt = 0
            ' ReDim gives indexes 0 to 198, all cleared. Slot 0 stays unused because only ranks
            ' above zero are stored. Any AppDefault above 198 would index past the end and throw.
            ReDim DefOrder(198)
            ReDim DefUnits(198)
            For index = 1 To 198
                o = PipeOutputParams(index)
                ' An entry qualifies only with a positive rank and a non-negative DisplayStatus.
                ' Example: if entry 12 has AppDefault 1, entry 5 has AppDefault 2 and entry 7 has
                ' DisplayStatus -1, the loop sets DefOrder(1)=12 and DefOrder(2)=5, skips entry 7,
                ' and DefCnt ends at 2.
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    ' When two entries share a rank, the higher index overwrites the slot. The
                    ' count still includes both, so the array sized below can end with an unfilled
                    ' element, while the stored count only reflects slots written.
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        ' The units depend on the parameter's unit type and on the current
                        ' ParameterData unit system and SI default, so those settings should be
                        ' loaded before this runs.
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        ' "None" is stored for parameters without units, so every filled slot has
                        ' a units string.
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ' ReDim without Preserve discards whatever order the style held before. The array gets
            ' indexes 0 to DefCnt, and filling starts at 1.
            ReDim LocalUDT.DisplayOrderPipe(DefCnt)
            DefCnt = 0
            ' Walking ranks in ascending order closes any gaps. With ranks 1, 3 and 4 in use, rank
            ' 3 lands in position 2 and rank 4 in position 3.
            For index = 1 To 198
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderPipe(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        ' Every default parameter starts in the same grid column.
                        .GridColumn = 0 'gridcolLeft
                    End With
                End If
            Next

            ' The count comes from the second pass, so it matches the number of filled positions
            ' even when ranks collided in the first pass.
            LocalUDT.NumPipeParamsUsed = DefCnt
            ' Runs only after the order array and count are final. It receives the source table,
            ' its upper bound, the new order and the count.
            Call SetOutputParamDisplayStatus(PipeOutputParams, 198, LocalUDT.DisplayOrderPipe, LocalUDT.NumPipeParamsUsed)
        End If

        ' Junction block: 70 entries of JctOutputParams into DisplayOrderJct. Ranks must lie
        ' between 1 and 70.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeJct Then
            DefCnt = 0
            ReDim DefOrder(70)
            ReDim DefUnits(70)
            For index = 1 To 70
                o = JctOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ' Resized to the number of qualifying junction entries; earlier contents are dropped.
            ReDim LocalUDT.DisplayOrderJct(DefCnt)
            DefCnt = 0
            For index = 1 To 70
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderJct(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            ' Filled-position count for the junction table, passed along with the array on the
            ' next line.
            LocalUDT.NumJctParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(JctOutputParams, 70, LocalUDT.DisplayOrderJct, LocalUDT.NumJctParamsUsed)
        End If

        ' Transient pipe block: 57 entries of PipeTransOutputParams into DisplayOrderPipeTrans.
        ' The same rank, units and compaction rules apply.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypePipeTransient Then
            DefCnt = 0
            ReDim DefOrder(57)
            ReDim DefUnits(57)
            For index = 1 To 57
                o = PipeTransOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ' Old transient pipe order is discarded here before the compacted default order is
            ' written.
            ReDim LocalUDT.DisplayOrderPipeTrans(DefCnt)
            DefCnt = 0
            For index = 1 To 57
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderPipeTrans(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'gridcolLeft
                    End With
                End If
            Next

            LocalUDT.NumPipeTransParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(PipeTransOutputParams, 57, LocalUDT.DisplayOrderPipeTrans, LocalUDT.NumPipeTransParamsUsed)
        End If

        ' Transient junction block: 70 entries of JctTransOutputParams into DisplayOrderJctTrans.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeJctTransient Then
            DefCnt = 0
            ReDim DefOrder(70)
            ReDim DefUnits(70)
            For index = 1 To 70
                o = JctTransOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ' Sized from the first-pass count; position 0 is left unused, as in the other blocks.
            ReDim LocalUDT.DisplayOrderJctTrans(DefCnt)
            DefCnt = 0
            For index = 1 To 70
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderJctTrans(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumJctTransParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(JctTransOutputParams, 70, LocalUDT.DisplayOrderJctTrans, LocalUDT.NumJctTransParamsUsed)
        End If

        ' Pump summary block: 55 entries of PumpSumOutputParams into DisplayOrderPumpSum.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypePumpSummary Then
            DefCnt = 0
            ReDim DefOrder(55)
            ReDim DefUnits(55)
            For index = 1 To 55
                o = PumpSumOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ' Old pump summary order is dropped and rebuilt from the ranks gathered above.
            ReDim LocalUDT.DisplayOrderPumpSum(DefCnt)
            DefCnt = 0
            For index = 1 To 55
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderPumpSum(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumPumpSumParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(PumpSumOutputParams, 55, LocalUDT.DisplayOrderPumpSum, LocalUDT.NumPumpSumParamsUsed)
        End If

        ' Transient pump block: 55 entries of PumpTransSumOutputParams into DisplayOrderPumpTrans.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypePumpTransient Then
            DefCnt = 0
            ReDim DefOrder(55)
            ReDim DefUnits(55)
            For index = 1 To 55
                o = PumpTransSumOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ReDim LocalUDT.DisplayOrderPumpTrans(DefCnt)
            DefCnt = 0
            For index = 1 To 55
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderPumpTrans(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            ' The count field name differs from the array name here, so both must be kept in step
            ' when changing this block.
            LocalUDT.NumPumpTransSumParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(PumpTransSumOutputParams, 55, LocalUDT.DisplayOrderPumpTrans, LocalUDT.NumPumpTransSumParamsUsed)
        End If
        ' Valve summary block: 31 entries of ValveSumOutputParams into DisplayOrderValveSum.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeValveSummary Then
            DefCnt = 0
            ReDim DefOrder(31)
            ReDim DefUnits(31)
            For index = 1 To 31
                o = ValveSumOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing

            Next

            ' Old valve summary order is discarded before the compacted default order is written.
            ReDim LocalUDT.DisplayOrderValveSum(DefCnt)
            DefCnt = 0
            For index = 1 To 31
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderValveSum(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumValveSumParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(ValveSumOutputParams, 31, LocalUDT.DisplayOrderValveSum, LocalUDT.NumValveSumParamsUsed)
        End If

        ' Transient valve block: 31 entries of ValveTransSumOutputParams into
        ' DisplayOrderValveTrans.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeValveTransient Then
            DefCnt = 0
            ReDim DefOrder(31)
            ReDim DefUnits(31)
            For index = 1 To 31
                o = ValveTransSumOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing

            Next

            ReDim LocalUDT.DisplayOrderValveTrans(DefCnt)
            DefCnt = 0
            For index = 1 To 31
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderValveTrans(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumValveTransSumParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(ValveTransSumOutputParams, 31, LocalUDT.DisplayOrderValveTrans, LocalUDT.NumValveTransSumParamsUsed)
        End If

        ' Heat exchanger summary block: 25 entries of HexSumOutputParams into DisplayOrderHexSum.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeHexSummary Then
            DefCnt = 0
            ReDim DefOrder(25)
            ReDim DefUnits(25)
            For index = 1 To 25
                o = HexSumOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ReDim LocalUDT.DisplayOrderHexSum(DefCnt)
            DefCnt = 0
            For index = 1 To 25
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderHexSum(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumHexSumParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(HexSumOutputParams, 25, LocalUDT.DisplayOrderHexSum, LocalUDT.NumHexSumParamsUsed)
        End If

        ' Transient heat exchanger block: 25 entries of HexTransSumOutputParams into
        ' DisplayOrderHexTrans.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeHexTransient Then
            DefCnt = 0
            ReDim DefOrder(25)
            ReDim DefUnits(25)
            For index = 1 To 25
                o = HexTransSumOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ReDim LocalUDT.DisplayOrderHexTrans(DefCnt)
            DefCnt = 0
            For index = 1 To 25
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderHexTrans(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumHexTransSumParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(HexTransSumOutputParams, 25, LocalUDT.DisplayOrderHexTrans, LocalUDT.NumHexTransSumParamsUsed)
        End If

        ' Tank summary block: 16 entries of TankSumOutputParams into DisplayOrderTankSum. This is
        ' the smallest table, so ranks above 16 would fail here.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeTankSummary Then
            DefCnt = 0
            ReDim DefOrder(16)
            ReDim DefUnits(16)
            For index = 1 To 16
                o = TankSumOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ReDim LocalUDT.DisplayOrderTankSum(DefCnt)
            DefCnt = 0
            For index = 1 To 16
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderTankSum(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumTankSumParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(TankSumOutputParams, 16, LocalUDT.DisplayOrderTankSum, LocalUDT.NumTankSumParamsUsed)
        End If

        ' Transient tank block: 16 entries of TankTransSumOutputParams into DisplayOrderTankTrans.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeTankTransient Then
            DefCnt = 0
            ReDim DefOrder(16)
            ReDim DefUnits(16)
            For index = 1 To 16
                o = TankTransSumOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ReDim LocalUDT.DisplayOrderTankTrans(DefCnt)
            DefCnt = 0
            For index = 1 To 16
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderTankTrans(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumTankTransSumParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(TankTransSumOutputParams, 16, LocalUDT.DisplayOrderTankTrans, LocalUDT.NumTankTransSumParamsUsed)
        End If

        ' Optimisation output block: 19 entries of PipeOptOutputParams into DisplayOrderPipeOpt.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypePipeOptOutput Then
            DefCnt = 0
            ReDim DefOrder(19)
            ReDim DefUnits(19)
            For index = 1 To 19
                o = PipeOptOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ReDim LocalUDT.DisplayOrderPipeOpt(DefCnt)
            DefCnt = 0
            For index = 1 To 19
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderPipeOpt(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumPipeOptParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(PipeOptOutputParams, 19, LocalUDT.DisplayOrderPipeOpt, LocalUDT.NumPipeOptParamsUsed)
        End If

        ' Sits outside every OutputType test, so the cost report defaults are reapplied on every
        ' call, including single-category reloads. It runs after the optimisation block and before
        ' the heat transfer block.
        Call SetCostReportDefault(LocalUDT, -1, 0)

        ' Pipe heat transfer block: 30 entries of PipeHTOutputParams into DisplayOrderPipeHT.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypePipeHTOutput Then
            DefCnt = 0
            ReDim DefOrder(30)
            ReDim DefUnits(30)
            For index = 1 To 30
                o = PipeHTOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ReDim LocalUDT.DisplayOrderPipeHT(DefCnt)
            DefCnt = 0
            For index = 1 To 30
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderPipeHT(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumPipeHTParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(PipeHTOutputParams, 30, LocalUDT.DisplayOrderPipeHT, LocalUDT.NumPipeHTParamsUsed)
        End If

        ' Slurry block: 90 entries of SlurryOutputParams into DisplayOrderSlurry. It is the last
        ' category processed.
        If OutputType = objtypesEnum.objtypeBoth Or OutputType = objtypesEnum.objtypeSlurryOutput Then
            DefCnt = 0
            ReDim DefOrder(90)
            ReDim DefUnits(90)
            For index = 1 To 90
                o = SlurryOutputParams(index)
                If o.AppDefault > 0 And o.DisplayStatus >= 0 Then
                    DefCnt = DefCnt + 1
                    DefOrder(o.AppDefault) = index
                    If o.UsesUnits Then
                        DefUnits(o.AppDefault) = GetDefaultUnits(o.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        DefUnits(o.AppDefault) = "None"
                    End If
                End If
                o = Nothing
            Next

            ' Old slurry order is discarded; the array is sized from the qualifying slurry
            ' entries.
            ReDim LocalUDT.DisplayOrderSlurry(DefCnt)
            DefCnt = 0
            For index = 1 To 90
                If DefOrder(index) > 0 Then
                    DefCnt = DefCnt + 1
                    With LocalUDT.DisplayOrderSlurry(DefCnt)
                        .ParamID = DefOrder(index)
                        .OutputDisplayUnits = DefUnits(index)
                        .GridColumn = 0 'GridColLeft
                    End With
                End If
            Next

            LocalUDT.NumSlurryParamsUsed = DefCnt
            Call SetOutputParamDisplayStatus(SlurryOutputParams, 90, LocalUDT.DisplayOrderSlurry, LocalUDT.NumSlurryParamsUsed)

        End If

        ' General formatting is reset only for a full reload with LoadGeneral set. A caller
        ' reloading one category, or passing LoadGeneral False, keeps its existing general
        ' settings.
        If OutputType = objtypesEnum.objtypeBoth And LoadGeneral Then
            ' Numeric formatting starts at 4 digits with a limit of 6, and exponential format and
            ' decimal alignment are off.
            LocalUDT.Digits = 4
            LocalUDT.DecAlign = 0
            LocalUDT.Limit = 6
            LocalUDT.Exponential = 0
            LocalUDT.DecAlign = 0
            ' All output destinations and transfer options start switched off.
            LocalUDT.OutputToPrinter = 0
            LocalUDT.OutputToFile = 0
            LocalUDT.AutoTransfer = 0
            LocalUDT.XferValveState = 0
            LocalUDT.TimeFormat = "None"
            LocalUDT.SaveModel = 0
            ' Headers start wrapped.
            LocalUDT.WrapHeaders = 1

            ' The time format prefers the transient time-step units when UnitsExist accepts them.
            ' Otherwise it falls back to the preferred-units entry at index 24, so
            ' TransientControl and ParameterData should be loaded first.
            If UnitsExist(TransientControl.TimeStepUnits) Then
                LocalUDT.TimeFormat = TransientControl.TimeStepUnits
            Else
                LocalUDT.TimeFormat = ParameterData.PreferredUnits(24)
            End If

            ' The title comes from GetDefaultTitle at call time; the output reference starts
            ' empty.
            LocalUDT.Title = GetDefaultTitle()
            LocalUDT.OutputReference = ""
            LocalUDT.BalanceDetail = 0
            LocalUDT.DetailedOptControls = 0
            ' The valve-type visibility flags use -1, Visual Basic's integer value for True, so
            ' every valve type starts shown.
            LocalUDT.ShowControlValves = -1
            LocalUDT.ShowReliefValves = -1
            LocalUDT.ShowCheckValves = -1
            LocalUDT.ShowRegularValves = -1
            LocalUDT.ShowThreeWayValves = -1
            ' Design alerts start with a yellow background and black text, not reversed.
            LocalUDT.DesignAlertReverseColors = False
            LocalUDT.DesignAlertBackColor = System.Drawing.Color.Yellow
            LocalUDT.DesignAlertForeColor = System.Drawing.Color.Black
            LocalUDT.MultiScenDisplay = 0

            ' The two colours are read back from the locals after this call and copied into the
            ' header and fixed-column colours.
            Call SetGridHeaderColorDefaults(LngColor, CtlColor)
            LocalUDT.HeaderColor = LngColor
            LocalUDT.FixedColColor = CtlColor

            ' Grids start in colour, with the results diagnostic column setting at 1 and no NFPA
            ' group.
            LocalUDT.ShowGridsBW = False
            LocalUDT.ShowResultsDiagCol = 1
            LocalUDT.NFPAGroupName = "None"
            LocalUDT.MaxMinTransientType = 1
            LocalUDT.MaxMesagesPerJct = -1
            ' Both force-include flags start True and junction connectors start hidden.
            LocalUDT.ForceIncFriction = True
            LocalUDT.ForceIncMomemtum = True
            LocalUDT.ShowJctConnectors = False
        End If

    End Sub

    ''' <summary>
    ''' Resets ParameterData fields in place. It takes no arguments and is not called from
    ''' LoadOutputPrefDefaults. PreferredUnits and GeneralPref should be loaded first, because
    ''' values are copied from them as they stand at call time.
    ''' </summary>
    Friend Sub LoadParamPrefDefaults()

        With ParameterData
            .PressureType = 1 '(psig)
            .FlowType = 1 '(Vol)
            .PowerEffType = 0 '(Brake)
            .LossType = 0 '(Fittings)
            .ElevationSpecified = 2 '(System)
            ' The default elevation is zero, written as a Single literal, with its units taken
            ' from the first preferred-units entry.
            .DefaultElevation = 0!
            .DefaultElevationUnits = ParameterData.PreferredUnits(0)  'ft
            .TankDefaultUseElevation = 0  '(System)
            .ControlValveDefaultAlwaysControl = True
            ' All five design factors reset to 1, as Single literals.
            .DesignFactorPump = 1!
            .DesignFactorJct = 1!
            .DesignFactorPipe = 1!
            .DesignFactorPipeLosses = 1!
            .DesignFactorHeatTransfer = 1!
            ' Uses -1, Visual Basic's integer value for True, and clears the remembered pipe
            ' material, size and type to "None".
            .UseLastPipeAsDefault = -1
            .LastMaterial = "None"
            .LastSize = "None"
            .LastType = "None"
            .DefaultMaterial = "None"
            ' Highlight and the table data-point limit follow the application-wide GeneralPref
            ' values at the time of the call; later changes to GeneralPref are not picked up here.
            .Highlight = GeneralPref.HighlightRequired
            .MaxDataPointsInTablesThisModel = GeneralPref.MaxDataPointsInTables
        End With
    End Sub

End Module
